Imports Priderex.TelteVex.Database
Imports System.Drawing.Printing
Imports Microsoft.Win32
Imports Janus.Windows.GridEX
Imports Priderex.Util
Imports Janus.Windows.ButtonBar
Imports Priderex.TelteVex.Gui
Imports Priderex.TelteVex.Dialogs
Imports Priderex.TelteVex.Domain
Imports Priderex.TelteVex.DialogsHelpers

Partial Public Class MainForm
  Inherits Priderex.Control.FormBase

  ''' <summary>
  ''' Unlike the other settings this one is Private, so only code inside MainForm can reach it.
  ''' </summary>
  Private WithEvents setBackup As Database.DbSetting
End Class
