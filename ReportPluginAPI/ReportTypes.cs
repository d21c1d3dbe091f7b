using System;
using System.Collections.Generic;
using System.IO;
using System.Reflection;
using System.Windows.Forms;

namespace ReportPluginAPI
{
    /// <summary>
    /// How a report add-on presents itself in the report list.
    /// </summary>
    public class ReportConfig
    {
        public int Category { get; set; }
        public int ID { get; set; }
        public string Name { get; set; }
        public string Description { get; set; }
        public int DefaultPageSize { get; set; }
        /// <summary>
        /// The add-on's own settings, name and value, shown by ReportConfigWrapper.
        /// </summary>
        public Dictionary<string, string> Variables { get; set; } = new Dictionary<string, string>();
    }

    /// <summary>
    /// What a report add-on returns after writing its output.
    /// </summary>
    public class ReportResult
    {
    }

    /// <summary>
    /// One page of a paper's template, as handed to the add-ons.
    /// </summary>
    public class Template
    {
        public string BlankString { get; set; }
        public string DuplicateString { get; set; }
        public int PageID { get; set; }
        public List<Question> Questions { get; } = new List<Question>();

        public class Question
        {
            public string Title { get; set; }
            public string ColumnName { get; set; }
            public bool IsMultiple { get; set; }
            public bool IsScorable { get; set; }
            public int Weight { get; set; }
            public List<Box> Boxes { get; } = new List<Box>();

            public class Box
            {
                public string Label { get; set; }
                public string Value { get; set; }
                public double Weight { get; set; } = 1;
            }
        }
    }

    /// <summary>
    /// One answer sheet: its visible cells, the ID first, then one cell per question.
    /// </summary>
    public class DataRow
    {
        public List<cell> Cells { get; } = new List<cell>();

        public class cell
        {
            public string DisplayValue { get; set; }
            public List<string> Values { get; set; }
            public int Index { get; set; }
        }
    }

    /// <summary>
    /// Shows the variables of the selected report add-on.
    /// </summary>
    public class ReportConfigWrapper : UserControl
    {
        private readonly ListView list = new ListView();

        public ReportConfigWrapper()
        {
            list.Dock = DockStyle.Fill;
            list.View = View.Details;
            list.Columns.Add("Name", 120);
            list.Columns.Add("Value", 200);
            Controls.Add(list);
        }

        public void Init(Dictionary<string, string> variables)
        {
            list.Items.Clear();
            if (variables == null)
                return;
            foreach (KeyValuePair<string, string> v in variables)
                list.Items.Add(new ListViewItem(new[] { v.Key, v.Value }));
        }
    }

    public static class Tools
    {
        /// <summary>
        /// Loads every IReportPlugin implementation from the assemblies in folder, keyed by type name.
        /// </summary>
        public static Dictionary<string, IReportPlugin> LoadReports(string folder)
        {
            Dictionary<string, IReportPlugin> reports = new Dictionary<string, IReportPlugin>();
            if (!Directory.Exists(folder))
                return reports;
            foreach (string file in Directory.GetFiles(folder, "*.dll"))
            {
                Assembly asm = Assembly.LoadFrom(file);
                foreach (Type t in asm.GetTypes())
                {
                    if (t.IsClass && !t.IsAbstract && typeof(IReportPlugin).IsAssignableFrom(t))
                        reports[t.FullName] = (IReportPlugin)Activator.CreateInstance(t);
                }
            }
            return reports;
        }
    }
}
