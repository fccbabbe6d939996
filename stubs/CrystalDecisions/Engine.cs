// Stand-in for the report engine, a host program that is not rebuilt here: a report class loads
// its layout from the plain text .rpt resource embedded beside it, one item a line
// ("Section <name>" or "ParameterField <name>"), and hands out its sections and parameter fields.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using CrystalDecisions.Shared;

namespace CrystalDecisions.CrystalReports.Engine
{
    public class ReportDocument : Component
    {
    }

    public abstract class ReportClass : ReportDocument
    {
        private ReportDefinition reportDefinition;
        private DataDefinition dataDefinition;

        public abstract string ResourceName { get; set; }

        public ReportDefinition ReportDefinition
        {
            get { Load(); return reportDefinition; }
        }

        public DataDefinition DataDefinition
        {
            get { Load(); return dataDefinition; }
        }

        // Reads "<the report class's namespace>.<ResourceName>" from the report class's own assembly.
        private void Load()
        {
            if (reportDefinition != null)
                return;
            string name = GetType().Namespace + "." + ResourceName;
            Stream stream = GetType().Assembly.GetManifestResourceStream(name);
            if (stream == null)
                throw new InvalidOperationException("The report layout resource '" + name + "' is not embedded.");
            var sections = new List<Section>();
            var fields = new List<ParameterFieldDefinition>();
            using (var reader = new StreamReader(stream))
            {
                for (string line; (line = reader.ReadLine()) != null; )
                {
                    string[] item = line.Trim().Split(new[] { ' ' }, 2);
                    if (item[0] == "Section")
                        sections.Add(new Section(item[1]));
                    else if (item[0] == "ParameterField")
                        fields.Add(new ParameterFieldDefinition(item[1]));
                }
            }
            dataDefinition = new DataDefinition(fields.ToArray());
            reportDefinition = new ReportDefinition(sections.ToArray());
        }
    }

    public class ReportDefinition
    {
        public ReportDefinition(Section[] sections) { Sections = sections; }

        public Section[] Sections { get; }
    }

    public class DataDefinition
    {
        public DataDefinition(ParameterFieldDefinition[] parameterFields) { ParameterFields = parameterFields; }

        public ParameterFieldDefinition[] ParameterFields { get; }
    }

    public class Section
    {
        public Section(string name) { Name = name; }

        public string Name { get; }
    }

    public class ParameterFieldDefinition : IParameterField
    {
        public ParameterFieldDefinition(string name) { Name = name; }

        public string Name { get; }
    }
}
