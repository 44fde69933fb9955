// Stand-in for the old .NET TaskScheduler library (namespace TaskScheduler) over the Windows Task
// Scheduler, with the members 002's backup/optimize forms call. There is no Windows scheduler
// here: each task is kept as a small XML file in the folder named by the environment variable
// MELRANEX_TASKS (default: ~/.local/share/Melranex/Tasks), holding the program, its arguments,
// working folder, account and daily triggers; DisplayPropertySheet(Schedule) asks for the daily
// start time in a small dialog. A cron entry or the like can run the saved command.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Windows.Forms;
using System.Xml.Linq;

namespace TaskScheduler
{
    public class ScheduledTasks : IDisposable
    {
        internal static string Folder
        {
            get
            {
                string f = Environment.GetEnvironmentVariable("MELRANEX_TASKS");
                if (string.IsNullOrEmpty(f))
                    f = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "Melranex", "Tasks");
                return f;
            }
        }

        internal static string FileOf(string name) { return Path.Combine(Folder, name + ".job.xml"); }

        public string[] GetTaskNames()
        {
            if (!Directory.Exists(Folder)) return new string[0];
            var l = new List<string>();
            foreach (var f in Directory.GetFiles(Folder, "*.job.xml")) l.Add(Path.GetFileName(f).Replace(".job.xml", ""));
            return l.ToArray();
        }

        /// <summary>The saved task of that name, or null when there is none.</summary>
        public Task OpenTask(string name)
        {
            return File.Exists(FileOf(name)) ? Task.Load(name) : null;
        }

        public Task CreateTask(string name)
        {
            if (File.Exists(FileOf(name))) throw new ArgumentException("The task already exists: " + name);
            return new Task(name);
        }

        public bool DeleteTask(string name)
        {
            if (!File.Exists(FileOf(name))) return false;
            File.Delete(FileOf(name));
            return true;
        }

        public void Dispose() { }
    }

    public class Task : IDisposable
    {
        public enum PropPages { Task = 1, Schedule = 2, Settings = 4 }

        internal Task(string name) { Name = name; Triggers = new TriggerList(); }

        public string Name { get; private set; }
        public string ApplicationName { get; set; }
        public string Parameters { get; set; }
        public string WorkingDirectory { get; set; }
        public string AccountName { get; private set; }
        public TriggerList Triggers { get; private set; }

        public void SetAccountInformation(string accountName, string password) { AccountName = accountName; }

        /// <summary>For the Schedule page: asks for a daily start time; true when the user confirms.</summary>
        public bool DisplayPropertySheet(PropPages pages)
        {
            if ((pages & PropPages.Schedule) == 0) return true;
            using (var f = new Form { Text = Name + " - Schedule", FormBorderStyle = FormBorderStyle.FixedDialog, StartPosition = FormStartPosition.CenterScreen, ClientSize = new Size(260, 90), MinimizeBox = false, MaximizeBox = false })
            {
                var lbl = new Label { Text = "Run daily at:", Location = new Point(10, 15), AutoSize = true };
                var dtp = new DateTimePicker { Format = DateTimePickerFormat.Time, ShowUpDown = true, Location = new Point(100, 12), Width = 140 };
                if (Triggers.Count > 0) dtp.Value = DateTime.Today.AddHours(Triggers[0].StartHour).AddMinutes(Triggers[0].StartMinute);
                var ok = new Button { Text = "OK", DialogResult = DialogResult.OK, Location = new Point(90, 55) };
                var cancel = new Button { Text = "Cancel", DialogResult = DialogResult.Cancel, Location = new Point(170, 55) };
                f.Controls.AddRange(new Control[] { lbl, dtp, ok, cancel });
                f.AcceptButton = ok; f.CancelButton = cancel;
                if (f.ShowDialog() != DialogResult.OK) return false;
                Triggers.Clear();
                Triggers.Add(new DailyTrigger((short)dtp.Value.Hour, (short)dtp.Value.Minute));
                return true;
            }
        }

        public void Save()
        {
            Directory.CreateDirectory(ScheduledTasks.Folder);
            // The program is saved under this machine's path form (callers join it with "\"), so the
            // saved command runs as it stands and the program finds the libraries beside it.
            var x = new XElement("Task", new XAttribute("Name", Name),
                new XElement("ApplicationName", (ApplicationName ?? "").Replace('\\', Path.DirectorySeparatorChar)), new XElement("Parameters", Parameters ?? ""),
                new XElement("WorkingDirectory", WorkingDirectory ?? ""), new XElement("AccountName", AccountName ?? ""));
            foreach (Trigger t in Triggers)
                x.Add(new XElement("DailyTrigger", new XAttribute("Hour", t.StartHour), new XAttribute("Minute", t.StartMinute)));
            x.Save(ScheduledTasks.FileOf(Name));
        }

        internal static Task Load(string name)
        {
            var x = XElement.Load(ScheduledTasks.FileOf(name));
            var t = new Task(name)
            {
                ApplicationName = (string)x.Element("ApplicationName"),
                Parameters = (string)x.Element("Parameters"),
                WorkingDirectory = (string)x.Element("WorkingDirectory"),
            };
            t.AccountName = (string)x.Element("AccountName");
            foreach (var d in x.Elements("DailyTrigger"))
                t.Triggers.Add(new DailyTrigger((short)(int)d.Attribute("Hour"), (short)(int)d.Attribute("Minute")));
            return t;
        }

        public void Close() { }
        public void Dispose() { }
    }

    public abstract class Trigger
    {
        public short StartHour { get; protected set; }
        public short StartMinute { get; protected set; }
    }

    public class DailyTrigger : Trigger
    {
        public DailyTrigger(short hour, short minutes) { StartHour = hour; StartMinute = minutes; }
        public override string ToString() { return string.Format("At {0:00}:{1:00} every day", StartHour, StartMinute); }
    }

    public class TriggerList : List<Trigger> { }
}
