' Adds to the main form a database setting field whose events the form can handle.
Imports Priderex.TelteVex.Database
Imports System.Drawing.Printing
Imports Microsoft.Win32
Imports Janus.Windows.GridEX
Imports Janus.Windows.ButtonBar

Partial Public Class MainForm
  Inherits Priderex.Control.FormBase

  ''' <summary>
  ''' WithEvents connects methods marked Handles setBackup to whatever object is assigned here.
  ''' </summary>
  Private WithEvents setBackup As Database.DbSetting
End Class
