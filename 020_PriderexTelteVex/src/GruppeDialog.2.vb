' Prepares the group dialog: the constructor builds a strikeout format style, allows new rows in
' the patient grid, captions the tab and add button from the configured patient terms, runs
' CheckCheckboxes, and then sets the mandant count. Dispose releases the designer components
' before the base class cleans up.
Option Explicit On
Option Strict On

Imports System.Drawing.Printing
Imports Priderex.Common
Imports Priderex.Control
Imports Janus.Windows.GridEX
Imports Serilog
Imports WebApiSyncClient


Partial Public Class GruppeDialog
   Inherits Priderex.Control.DialogBase


#Region "Variablen"
   Private m_HasChanges As Boolean = False
   Private m_SaveMinimum As Integer = 0
   Private m_SaveMaximum As Integer = 0
#End Region


#Region "New, Dispose, Form Load"
   Public Sub New()

      ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
      Me.InitializeComponent()

      ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
      m_DeletedStyle = New GridEXFormatStyle
      m_DeletedStyle.FontStrikeout = TriState.True
      Me.grdPatient.AllowAddNew = InheritableBoolean.True


      Me.tabPatienten.Text = Config.Config.Patient.P1
      ' The ampersand makes the following "h" the button's Alt-key mnemonic.
      Me.btnAddPatient.Text = Config.Config.Patient.S1 + " &hinzufügen"


      Me.CheckCheckboxes()

      If Config.Config.Express Then
         ' In express mode the count is fixed at one and the database is not queried.
         m_MandantCount = 1
      Else

         ' Only mandants whose MAN_STATUS is 'A' are counted.
         m_MandantCount = DataConvert.ReadInteger(
            DbCommand.ExecuteScalar("select count(1) from ST_MANDANT where MAN_STATUS = 'A'", True))

      End If

   End Sub


   'Überschreibt den Löschvogang und führt die bereitgestellten Bereinigungen durch.
   Protected Overrides Sub Dispose(ByVal disposing As Boolean)
      ' Components are released only on an explicit dispose, but the base Dispose runs in both
      ' cases.
      If disposing Then
         If Not (components Is Nothing) Then
            components.Dispose()
         End If
      End If
      MyBase.Dispose(disposing)
   End Sub
#End Region

#Region "Designer"
   'Erforderlich für den Windows Form-Designer.

#End Region

End Class
