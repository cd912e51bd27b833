/*
 * Reads semicolon-separated line and location records from a text file beside the program into
 * device entries and country and city codes, and shows text in a modal window.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Windows.Forms;

namespace SerialCommAX.Stubs
{
    /// <summary>
    /// Stand-in for TAPI, which this machine does not have: the line devices and the location come
    /// from tapi-lines.txt beside the program, and TAPI's dialogs are plain modal windows.
    /// </summary>
    public class TapiLines
    {
        public readonly List<TapiLine> Lines = new List<TapiLine>();
        public string CountryCode = "";
        public string CityCode = "";

        public static TapiLines Load()
        {
            TapiLines tapi = new TapiLines();
            string file = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "tapi-lines.txt");
            foreach (string text in File.ReadAllLines(file))
            {
                string[] f = text.Split(';');
                for (int i = 0; i < f.Length; i++)
                {
                    f[i] = f[i].Trim();
                }
                if (f[0] == "line")
                {
                    TapiLine line = new TapiLine();
                    line.Name = f[1];
                    line.Port = short.Parse(f[2]);
                    line.MaxRate = int.Parse(f[3]);
                    foreach (string mode in f[4].Split(new char[] { ' ' }, StringSplitOptions.RemoveEmptyEntries))
                    {
                        line.MediaModes |= (LINEMEDIAMODE)Enum.Parse(typeof(LINEMEDIAMODE), mode);
                    }
                    line.Voice = f[5] == "1";
                    line.MonitorDigits = f[6] == "1";
                    line.GenerateDigits = f[7] == "1";
                    line.TapiCapable = f[8] == "1";
                    tapi.Lines.Add(line);
                }
                else if (f[0] == "location")
                {
                    tapi.CountryCode = f[1];
                    tapi.CityCode = f[2];
                }
            }
            return tapi;
        }

        /// <summary>
        /// Shows text in a modal window with an OK button, as TAPI's dialogs are modal.
        /// </summary>
        public static void ShowDialog(string title, string text)
        {
            using (Form dialog = new Form())
            {
                Label label = new Label();
                label.Text = text;
                label.Dock = DockStyle.Fill;
                label.Padding = new Padding(8);
                Button ok = new Button();
                ok.Text = "OK";
                ok.DialogResult = DialogResult.OK;
                ok.Dock = DockStyle.Bottom;
                dialog.Text = title;
                dialog.ClientSize = new Size(320, 160);
                dialog.FormBorderStyle = FormBorderStyle.FixedDialog;
                dialog.StartPosition = FormStartPosition.CenterParent;
                dialog.AcceptButton = ok;
                dialog.Controls.Add(label);
                dialog.Controls.Add(ok);
                // TAPI's own configuration dialogs let the user change settings; this window only
                // shows the text and returns nothing.
                dialog.ShowDialog();
            }
        }
    }

    public class TapiLine
    {
        public string Name;
        public short Port;
        public int MaxRate;
        public LINEMEDIAMODE MediaModes;
        public bool Voice;
        public bool MonitorDigits;
        public bool GenerateDigits;
        public bool TapiCapable;
    }
}
