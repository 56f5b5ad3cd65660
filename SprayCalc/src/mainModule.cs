/*
 * Runs a batch of spray drift simulations from the command line, one for each data row of a
 * variants CSV. Main loads default inputs from an XML inputs file and fills a missing model or
 * nozzle from a library file. It then maps each variants header column to a public field on one of
 * the input parts. Each later row is parsed into those fields in place, a simulation runs on the
 * shared inputs, and one line of the vertical profile goes to the output CSV. Any exception stops
 * the batch, prints its message and sets exit code 1.
 */
using Microsoft.VisualBasic;
using System;
using System.Collections.Generic;
using System.IO;

namespace SprayCalc
{
[Microsoft.VisualBasic.CompilerServices.StandardModule]
internal sealed partial class mainModule
{
    /** mainModule.Main
     * The main entry point for this simulation driver.
     * cmdArgs[0] = inputs file.
     * cmdArgs[1] = Variants file.
     * cmdArgs[2] = Output file, CSV.
     */
    [STAThread]
    public static int Main(string[] cmdArgs)
    {
        // Stays 0 unless an argument check fails or an exception is caught.
        int Result = 0;

        // Verify arguments
        if (cmdArgs.Length != 3) {
            Console.WriteLine("Usage: SprayCalc <inputs.taginp> <variants.csv> <output.csv>");
            Result = 1;
        } else if (!File.Exists(cmdArgs[0])) {
            Console.WriteLine("Could not find input file : " + cmdArgs[0]);
            Result = 1;
        } else if (!File.Exists(cmdArgs[1])) {
            Console.WriteLine("Could not find variants file : " + cmdArgs[1]);
            Result = 1;
        } else {
            Tag.DriftModel.DriftModel simulator;
            Tag.DriftModel.InputData inputDefaults;
            KeyValuePair<System.Reflection.FieldInfo, object>[] variances;
            StreamReader variantsFilestream;
            StreamWriter resultsFilestream;
            float[,] volumeProfile;

            try {
                inputDefaults = fetchInputData(cmdArgs[0]);
                // Field lookups are resolved once from the header, before the loop, so each row
                // only sets values through them.
                variances = varianceFields(ref inputDefaults, ref cmdArgs[1]);
                using (variantsFilestream = File.OpenText(cmdArgs[1]))
                using (resultsFilestream = File.CreateText(cmdArgs[2])) {

                    // Skip first line, just header.
                    variantsFilestream.ReadLine();

                    // Perform all simulator runs.
                    while (!(variantsFilestream.EndOfStream)) {
                        // Writes the row's values directly into the part objects held by
                        // inputDefaults, so fields not named in the header keep their loaded
                        // values for every run.
                        populateData(ref variantsFilestream, ref variances);
                        // The same model object is reused for every row, so it already carries any
                        // model fields the row just set.
                        simulator = inputDefaults.Model;
                        simulator.StartSimulation(
                            ref inputDefaults.Nozzle, ref inputDefaults.Env, ref inputDefaults.Profile);
                        volumeProfile = simulator.CalculateVerticalProfile();
                        // Output lines follow the order of the variant rows, with no header line.
                        writeResults(resultsFilestream, volumeProfile);
                    }

                    variantsFilestream.Close();
                    resultsFilestream.Close();
                }
            } catch (Exception ex) {
                Console.WriteLine(ex.Message);
                Result = 1;
            }
        }
        // The exit code is 1 after any error, 0 when every row ran.
        return Result;
    }

    /**
     * Looks up a public instance field, declared on the type of data,
     *  by name, ignoring case.
     */
    private static System.Reflection.FieldInfo findField(
        ref object data, string fieldName)
    {
        // DeclaredOnly leaves out inherited fields, so a field defined on a base class of a part
        // cannot be matched.
        return data.GetType().GetField(fieldName, System.Reflection.BindingFlags.Public |
                                                 System.Reflection.BindingFlags.Instance |
                                                 System.Reflection.BindingFlags.DeclaredOnly |
                                                 System.Reflection.BindingFlags.IgnoreCase);
    }

    /**
     * Reads the header line of the variants file, comma-separated field names, and pairs
     *  each field with the part of the inputs that holds it, in column order.
     */
    private static KeyValuePair<System.Reflection.FieldInfo, object>[] varianceFields(
        ref Tag.DriftModel.InputData inputs, ref string variantsFile)
    {
        string header;
        using (StreamReader fsi = File.OpenText(variantsFile)) {
            header = fsi.ReadLine();
        }
        // A name found on more than one part binds to the first match in the order Model, Nozzle,
        // Env, Profile.
        object[] parts = { inputs.Model, inputs.Nozzle, inputs.Env, inputs.Profile };
        string[] names = header.Split(',');
        KeyValuePair<System.Reflection.FieldInfo, object>[] Result =
            new KeyValuePair<System.Reflection.FieldInfo, object>[names.Length];

        // For the header "a, b" the names are "a" and " b", and Trim strips the space before
        // lookup. Each entry keeps its column's index, so it lines up with the values in later
        // rows.
        for (int i = 0; i < names.Length; i++) {
            System.Reflection.FieldInfo fieldData = null;
            for (int p = 0; fieldData == null && p < parts.Length; p++) {
                fieldData = findField(ref parts[p], names[i].Trim());
                if (fieldData != null) {
                    Result[i] = new KeyValuePair<System.Reflection.FieldInfo, object>(fieldData, parts[p]);
                }
            }
            if (fieldData == null) {
                // One unknown column stops the whole batch before any simulation runs.
                throw new ApplicationException("Could not find field: " + names[i]);
            }
        }
        return Result;
    }

    /**
     * Uses Xml name fetching to get initial input data.
     */
    private static Tag.DriftModel.InputData fetchInputData(string filename)
    {
        Tag.DriftModel.InputData Result;
        Tag.DriftModel.LibraryData libEntry;
        string libFolder, libFilename;
        DirectoryInfo di;
        System.Xml.Serialization.XmlSerializer xmlSerializer = 
            new System.Xml.Serialization.XmlSerializer(typeof(Tag.DriftModel.InputData));

        using(FileStream fsi = File.Open(filename, FileMode.Open)) {
            Result = (Tag.DriftModel.InputData)xmlSerializer.Deserialize(fsi);
            fsi.Close();
        }
        // A library entry is read only when the file lacks the model or the nozzle, and whichever
        // of the two the file supplies is kept over the library's.
        if (Result.Model == null || Result.Nozzle == null) {
            if (Result.Library == null) {
                // Invalid inputs file was provided.
                throw new ApplicationException("Invalid input file : " + filename);
            } else {
                // The library folder is two levels above the executable's folder: for an
                // executable in X\bin\Debug the file is X\Library\<Library>.taglib.
                di = new DirectoryInfo(Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location));
                di = di.Parent.Parent;
                libFolder = Path.Combine(di.FullName, "Library");
                libFilename = libFolder + @"\" + Result.Library + ".taglib";
                libEntry = Tag.DriftModel.LibraryData.Open(libFilename);
                if (Result.Model == null) {
                    Result.Model = libEntry.Model;
                }
                if (Result.Nozzle == null) {
                    Result.Nozzle = libEntry.Nozzle;
                }
            }
        }
        return Result;
    }

    private static void populateData(ref StreamReader fsi,
        ref KeyValuePair<System.Reflection.FieldInfo, object>[] variants)
    {
        // Start with reading.
        string cdat;
        cdat = fsi.ReadLine();
        string[] data = cdat.Split(',');
        System.Reflection.FieldInfo fieldData;
        object modifiedData;

        // Did we read anything?
        if (data.Length == variants.Length) {
            // A row must have exactly one value per header column. With three columns, "1.5,2,3"
            // is accepted, while "1.5,2" or a trailing comma (four parts) throws. The index runs
            // from 1, so i-1 addresses both arrays.
            for (int i = 1; i <= data.Length; i++) {
                fieldData = variants[i-1].Key;
                modifiedData = variants[i-1].Value;
                if (fieldData.FieldType.Equals(typeof(float))) {
                    // Only float and int fields can be varied. Values are split on commas, so they
                    // are read with a decimal point whatever the culture.
                    fieldData.SetValue(modifiedData, float.Parse(data[i-1], System.Globalization.CultureInfo.InvariantCulture));
                } else if (fieldData.FieldType.Equals(typeof(int))) {
                    // Integers are parsed with the current culture.
                    fieldData.SetValue(modifiedData, int.Parse(data[i-1]));
                } else {
                    throw new ApplicationException("Could not convert type: " + fieldData.FieldType.Name);
                }
            }
        } else {
            throw new ApplicationException("Wrong number of inputs in line of input file:\r\n\t" + cdat);
        }
    }

    private static void writeResults(StreamWriter fs, float[,] vol)
    {
        // Row 0 of the first dimension is not written, and only column 0 of the second is used.
        // For an upper bound of 4, the values at 1 to 4 are written as "v1,v2,v3,v4".
        for (short k = 1; k <= vol.GetUpperBound(0); k++) {
            fs.Write(vol[k, 0].ToString(System.Globalization.CultureInfo.InvariantCulture));
            if (k < vol.GetUpperBound(0)) {
                fs.Write(",");
            }
        }
        fs.WriteLine();
    }
}
}
