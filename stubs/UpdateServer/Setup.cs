// Stand-in for the setup program that the update server offers (TelteVexSetup.exe): 020's
// UpdateInfoDialog downloads it, saves it to the temp folder and runs it. It installs nothing;
// it shows that it ran, from where, and writes the same line to its standard output.
using System;
using System.Windows.Forms;

static class Setup
{
  static void Main()
  {
    string text = "TelteVex-Setup gestartet: " + Environment.GetCommandLineArgs()[0];
    Console.WriteLine(text);
    MessageBox.Show(text, "TelteVex-Setup");
  }
}
