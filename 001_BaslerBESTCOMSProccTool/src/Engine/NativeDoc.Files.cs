using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using Basler.BESTCOMSPro.Utilities;

namespace Basler.BESTCOMSPro.ccTool.Engine
{
    /// <summary>
    /// The document's user definitions, user descriptions and input assignments written to and read
    /// from a file the user names: one line per entry, its fields separated by tabs. Descriptions
    /// and assignments are those of the File configuration, blocks and ports named by their names.
    /// </summary>
    internal sealed unsafe partial class NativeDoc
    {
        private const string TEXT_FILES = "Text files (*.txt)|*.txt|All files (*.*)|*.*";

        /// <summary>Asks for a file to write (true) or read (false), with its filter and title; null cancels.</summary>
        internal Func<bool, string, string, string> AskFile;

        /// <summary>Tells the views to show the document again.</summary>
        internal Action RefreshDisplay;

        /// <summary>Told how many of the device's attentions hold records to read.</summary>
        internal Action<int> NewEvents;

        /// <summary>Told the controller state the document now holds.</summary>
        internal Action<DeviceState> StateChanged;

        internal void ExportUserDefinitions()
        {
            List<string> lines = new List<string>();
            foreach (IntPtr entry in UserDefinitions)
                lines.Add(new string(((CUserDefsEntry*)entry)->name) + "\t" + new string(((CUserDefsEntry*)entry)->description));
            Write("Export User Definitions", lines);
        }

        /// <summary>Each definition of the file replaces the one of its name, or is added.</summary>
        internal void ImportUserDefinitions()
        {
            foreach (string[] fields in Read("Import User Definitions", 2))
            {
                int index = UserDefinitions.FindIndex(e => new string(((CUserDefsEntry*)e)->name) == fields[0]);
                IntPtr entry = (IntPtr)Module1.NewUserDefinition(fields[0], fields[1]);
                if (index < 0) UserDefinitions.Add(entry);
                else UserDefinitions[index] = entry;
                Modified = true;
            }
        }

        internal void ExportUserDescriptions()
        {
            List<string> lines = new List<string>();
            foreach (NativeBlock block in Blocks)
            {
                lines.Add(block.Name + "\t\t" + block.State(ConfigType.File).UserDescription);
                foreach (NativePort port in block.Inputs) lines.Add(block.Name + "\t" + port.Name + "\t" + port.State(ConfigType.File).UserDescription);
                foreach (NativePort port in block.Outputs) lines.Add(block.Name + "\t" + port.Name + "\t" + port.State(ConfigType.File).UserDescription);
            }
            Write("Export User Descriptions", lines);
        }

        internal void ImportUserDescriptions()
        {
            foreach (string[] fields in Read("Import User Descriptions", 3))
            {
                NativeBlock block = FindBlock(fields[0]);
                if (block == null) continue;
                NativePort port = fields[1].Length == 0 ? null : FindPort(block.Inputs, fields[1]) ?? FindPort(block.Outputs, fields[1]);
                if (port != null) port.State(ConfigType.File).UserDescription = fields[2];
                else if (fields[1].Length == 0) block.State(ConfigType.File).UserDescription = fields[2];
                else continue;
                Modified = true;
            }
        }

        /// <summary>Each assigned input: block, input, then the source block and output, or an empty field and the value.</summary>
        internal void SaveInputAssignments()
        {
            List<string> lines = new List<string>();
            foreach (NativeBlock block in Blocks)
                foreach (NativePort input in block.Inputs)
                {
                    PortState state = input.State(ConfigType.File);
                    if (!state.Assigned) continue;
                    NativeBlock source = state.SourceBlock >= 0 ? FindBlock(state.SourceBlock) : null;
                    NativePort output = source == null ? null : source.Port(state.SourcePort, PortType.Output);
                    string value = *(int*)((byte*)input.Ptr + 36) == (int)IODataType.Float
                        ? state.FloatValue.ToString("R", CultureInfo.InvariantCulture) : state.IntValue.ToString(CultureInfo.InvariantCulture);
                    lines.Add(block.Name + "\t" + input.Name + "\t" + (output == null ? "\t" + value : source.Name + "\t" + output.Name));
                }
            Write("Save Input Assignments", lines);
        }

        /// <summary>Assigns the inputs named in the file; newOnly leaves inputs that are assigned already as they are.</summary>
        internal void ImportInputAssignments(bool newOnly)
        {
            foreach (string[] fields in Read(newOnly ? "Import New Input Assignments" : "Import Input Assignments", 4))
            {
                NativeBlock block = FindBlock(fields[0]);
                NativePort input = block == null ? null : FindPort(block.Inputs, fields[1]);
                if (input == null || (newOnly && input.State(ConfigType.File).Assigned)) continue;
                PortState state = input.State(ConfigType.File);
                if (fields[2].Length > 0)
                {
                    NativeBlock source = FindBlock(fields[2]);
                    NativePort output = source == null ? null : FindPort(source.Outputs, fields[3]);
                    if (output == null) continue;
                    state.SourceBlock = source.Number;
                    state.SourcePort = output.Number;
                }
                else
                {
                    double value;
                    if (!double.TryParse(fields[3], NumberStyles.Float, CultureInfo.InvariantCulture, out value)) continue;
                    state.SourceBlock = state.SourcePort = -1;
                    state.FloatValue = (float)value;
                    state.IntValue = (int)value;
                }
                state.Assigned = true;
                Modified = true;
            }
        }

        private static NativePort FindPort(List<NativePort> ports, string name)
        {
            return ports.Find(p => string.Equals(p.Name, name, StringComparison.OrdinalIgnoreCase));
        }

        private void Write(string title, List<string> lines)
        {
            string fileName = AskFile == null ? null : AskFile(true, TEXT_FILES, title);
            if (!string.IsNullOrEmpty(fileName)) File.WriteAllLines(fileName, lines.ToArray());
        }

        /// <summary>The lines of the file the user chooses, each split into this many fields (shorter lines are skipped).</summary>
        private List<string[]> Read(string title, int fieldCount)
        {
            List<string[]> entries = new List<string[]>();
            string fileName = AskFile == null ? null : AskFile(false, TEXT_FILES, title);
            if (string.IsNullOrEmpty(fileName)) return entries;
            foreach (string line in File.ReadAllLines(fileName))
            {
                string[] fields = line.Split(new[] { '\t' }, fieldCount);
                if (fields.Length == fieldCount) entries.Add(fields);
            }
            return entries;
        }
    }
}
