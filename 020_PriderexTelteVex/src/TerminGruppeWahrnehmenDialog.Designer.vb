Partial Class TerminGruppeWahrnehmenDialog
    Inherits Priderex.Control.DialogBase

    'Dialog überschreibt den Löschvorgang zum Bereinigen der Komponentenliste.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur wird vom Windows Form-Designer benötigt.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim tblTeilnehmer As Janus.Windows.GridEX.GridEXTable = New Janus.Windows.GridEX.GridEXTable()
        Me.panData = New Priderex.Control.PanelBase()
        Me.lblPrompt = New System.Windows.Forms.Label()
        Me.grdTeilnehmer = New Priderex.Control.GridExBase()
        Me.dbcLoad = New Priderex.Common.DbCommand()
        Me.dbpLoadTerId = New Priderex.Common.DbParameter()
        Me.dtsTeilnehmer = New Priderex.Common.DbDataSet()
        Me.dbcUpdate = New Priderex.Common.DbCommand()
        Me.dbpUpdateStatus = New Priderex.Common.DbParameter()
        Me.dbpUpdateTerId = New Priderex.Common.DbParameter()
        Me.dbpUpdatePatId = New Priderex.Common.DbParameter()
        Me.panData.SuspendLayout()
        CType(Me.grdTeilnehmer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'panData
        '
        Me.panData.Controls.Add(Me.grdTeilnehmer)
        Me.panData.Controls.Add(Me.lblPrompt)
        Me.panData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panData.Location = New System.Drawing.Point(0, 26)
        Me.panData.Name = "panData"
        Me.panData.Size = New System.Drawing.Size(464, 260)
        Me.panData.TabIndex = 0
        Me.panData.ValidateName = "Data"
        '
        'lblPrompt
        '
        Me.lblPrompt.Location = New System.Drawing.Point(10, 10)
        Me.lblPrompt.Name = "lblPrompt"
        Me.lblPrompt.Size = New System.Drawing.Size(444, 14)
        Me.lblPrompt.TabIndex = 0
        Me.lblPrompt.Text = "Markieren Sie die Teilnehmer, die den Termin wahrgenommen haben:"
        '
        'grdTeilnehmer
        '
        tblTeilnehmer.Columns.Add(New Janus.Windows.GridEX.GridEXColumn("CheckMember") With {.Caption = "", .ColumnType = Janus.Windows.GridEX.ColumnType.CheckBox, .EditType = Janus.Windows.GridEX.EditType.CheckBox, .Width = 24})
        tblTeilnehmer.Columns.Add(New Janus.Windows.GridEX.GridEXColumn("TER_PAT_NACHNAME") With {.Caption = "Nachname", .EditType = Janus.Windows.GridEX.EditType.NoEdit, .Width = 150})
        tblTeilnehmer.Columns.Add(New Janus.Windows.GridEX.GridEXColumn("TER_PAT_VORNAME") With {.Caption = "Vorname", .EditType = Janus.Windows.GridEX.EditType.NoEdit, .Width = 120})
        tblTeilnehmer.Columns.Add(New Janus.Windows.GridEX.GridEXColumn("TER_STATUS") With {.Caption = "Status", .EditType = Janus.Windows.GridEX.EditType.NoEdit, .Width = 120})
        tblTeilnehmer.Columns.Add(New Janus.Windows.GridEX.GridEXColumn("TER_PAT_ID") With {.Visible = False})
        Me.grdTeilnehmer.RootTable = tblTeilnehmer
        Me.grdTeilnehmer.AllowAddNew = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdTeilnehmer.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdTeilnehmer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdTeilnehmer.DataMember = "ST_TERMIN_GRUPPE"
        Me.grdTeilnehmer.GroupByBoxVisible = False
        Me.grdTeilnehmer.IndexMember = "TER_PAT_ID"
        Me.grdTeilnehmer.Location = New System.Drawing.Point(10, 32)
        Me.grdTeilnehmer.Name = "grdTeilnehmer"
        Me.grdTeilnehmer.Size = New System.Drawing.Size(444, 218)
        Me.grdTeilnehmer.TabIndex = 1
        Me.grdTeilnehmer.TextMember = "TER_PAT_NACHNAME"
        Me.grdTeilnehmer.UpdateMode = Janus.Windows.GridEX.UpdateMode.CellUpdate
        '
        'dbcLoad
        '
        Me.dbcLoad.CommandText = "select TER_PAT_ID, TER_PAT_NACHNAME, TER_PAT_VORNAME, TER_STATUS from ST_TERMIN_GRUPPE" & _
            " where TER_ID = ? and TER_DELETED = 0 order by TER_PAT_NACHNAME, TER_PAT_VORNAME"
        Me.dbcLoad.Name = "dbcLoad"
        Me.dbcLoad.Parameters.Add(Me.dbpLoadTerId)
        Me.dbcLoad.PrimaryKey = "TER_PAT_ID"
        Me.dbcLoad.TableName = "ST_TERMIN_GRUPPE"
        Me.dbcLoad.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpLoadTerId
        '
        Me.dbpLoadTerId.DbType = System.Data.DbType.Int32
        Me.dbpLoadTerId.ParameterName = "@ter_id"
        '
        'dtsTeilnehmer
        '
        Me.dtsTeilnehmer.DataMember = "ST_TERMIN_GRUPPE"
        Me.dtsTeilnehmer.IndexMember = "TER_PAT_ID"
        '
        'dbcUpdate
        '
        Me.dbcUpdate.CommandText = "update ST_TERMIN_GRUPPE set TER_STATUS = ? where TER_ID = ? and TER_PAT_ID = ?"
        Me.dbcUpdate.HasResult = False
        Me.dbcUpdate.Name = "dbcUpdate"
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateStatus)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateTerId)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdatePatId)
        Me.dbcUpdate.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpUpdateStatus
        '
        Me.dbpUpdateStatus.ParameterName = "@status"
        '
        'dbpUpdateTerId
        '
        Me.dbpUpdateTerId.DbType = System.Data.DbType.Int32
        Me.dbpUpdateTerId.ParameterName = "@ter_id"
        '
        'dbpUpdatePatId
        '
        Me.dbpUpdatePatId.DbType = System.Data.DbType.Int32
        Me.dbpUpdatePatId.ParameterName = "@pat_id"
        '
        'TerminGruppeWahrnehmenDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(464, 286)
        Me.Controls.Add(Me.panData)
        Me.MinimumSize = New System.Drawing.Size(472, 320)
        Me.Name = "TerminGruppeWahrnehmenDialog"
        Me.Text = "Gruppentermin wahrnehmen"
        Me.Controls.SetChildIndex(Me.panData, 0)
        Me.panData.ResumeLayout(False)
        CType(Me.grdTeilnehmer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents panData As Priderex.Control.PanelBase
    Friend WithEvents lblPrompt As System.Windows.Forms.Label
    Friend WithEvents grdTeilnehmer As Priderex.Control.GridExBase
    Friend WithEvents dbcLoad As Priderex.Common.DbCommand
    Friend WithEvents dbpLoadTerId As Priderex.Common.DbParameter
    Friend WithEvents dtsTeilnehmer As Priderex.Common.DbDataSet
    Friend WithEvents dbcUpdate As Priderex.Common.DbCommand
    Friend WithEvents dbpUpdateStatus As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateTerId As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdatePatId As Priderex.Common.DbParameter
End Class
