Partial Class SerieBuchenDialog
    Inherits Priderex.Control.FormBase

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents panData As System.Windows.Forms.Panel
    Friend WithEvents lblBetreff As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents grdTermin As Priderex.Control.GridExBase
    Friend WithEvents lblAnzahl As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents dbcSerie As Priderex.Common.DbCommand
    Friend WithEvents dbpSerieSerId As Priderex.Common.DbParameter
    Friend WithEvents dbcSerieGuid As Priderex.Common.DbCommand
    Friend WithEvents dbpSerieGuidSerGuid As Priderex.Common.DbParameter
    Friend WithEvents dbcInitSerie As Priderex.Common.DbCommand
    Friend WithEvents dbpInitSerieBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpInitSerieAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpInitSerieSerId As Priderex.Common.DbParameter
    Friend WithEvents dbpInitSerieMaxBeginn As Priderex.Common.DbParameter
    Friend WithEvents dbcTermin As Priderex.Common.DbCommand
    Friend WithEvents dbpTerminSerId As Priderex.Common.DbParameter

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim tblTermin As Janus.Windows.GridEX.GridEXTable = New Janus.Windows.GridEX.GridEXTable()
        Me.panData = New System.Windows.Forms.Panel()
        Me.lblBetreff = New System.Windows.Forms.Label()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.grdTermin = New Priderex.Control.GridExBase()
        Me.lblAnzahl = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.dbcSerie = New Priderex.Common.DbCommand()
        Me.dbpSerieSerId = New Priderex.Common.DbParameter()
        Me.dbcSerieGuid = New Priderex.Common.DbCommand()
        Me.dbpSerieGuidSerGuid = New Priderex.Common.DbParameter()
        Me.dbcInitSerie = New Priderex.Common.DbCommand()
        Me.dbpInitSerieBenKurz = New Priderex.Common.DbParameter()
        Me.dbpInitSerieAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpInitSerieSerId = New Priderex.Common.DbParameter()
        Me.dbpInitSerieMaxBeginn = New Priderex.Common.DbParameter()
        Me.dbcTermin = New Priderex.Common.DbCommand()
        Me.dbpTerminSerId = New Priderex.Common.DbParameter()
        Me.panData.SuspendLayout()
        CType(Me.grdTermin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'panData
        '
        Me.panData.Controls.Add(Me.lblBetreff)
        Me.panData.Controls.Add(Me.lblInfo)
        Me.panData.Controls.Add(Me.grdTermin)
        Me.panData.Controls.Add(Me.lblAnzahl)
        Me.panData.Controls.Add(Me.btnOK)
        Me.panData.Controls.Add(Me.btnCancel)
        Me.panData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panData.Location = New System.Drawing.Point(0, 0)
        Me.panData.Name = "panData"
        Me.panData.Size = New System.Drawing.Size(490, 300)
        Me.panData.TabIndex = 0
        '
        'lblBetreff
        '
        Me.lblBetreff.Location = New System.Drawing.Point(10, 10)
        Me.lblBetreff.Name = "lblBetreff"
        Me.lblBetreff.Size = New System.Drawing.Size(470, 28)
        Me.lblBetreff.TabIndex = 0
        '
        'lblInfo
        '
        Me.lblInfo.Location = New System.Drawing.Point(10, 40)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(470, 28)
        Me.lblInfo.TabIndex = 1
        '
        'grdTermin
        '
        tblTermin.Columns.Add(New Janus.Windows.GridEX.GridEXColumn("TER_ID") With {.Visible = False})
        tblTermin.Columns.Add(New Janus.Windows.GridEX.GridEXColumn("TER_BEGINN") With {.Caption = "Beginn", .FormatString = "ddd dd.MM.yyyy HH:mm", .Width = 140})
        tblTermin.Columns.Add(New Janus.Windows.GridEX.GridEXColumn("TER_STATUS") With {.Caption = "Status", .Width = 100})
        tblTermin.Columns.Add(New Janus.Windows.GridEX.GridEXColumn("TER_MIT_KURZ") With {.Caption = "Mitarbeiter", .Width = 70})
        tblTermin.Columns.Add(New Janus.Windows.GridEX.GridEXColumn("TER_RAU_KURZ") With {.Caption = "Raum", .Width = 70})
        tblTermin.Columns.Add(New Janus.Windows.GridEX.GridEXColumn("TER_GER_KURZ") With {.Caption = "Gerät", .Width = 70})
        Me.grdTermin.RootTable = tblTermin
        Me.grdTermin.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdTermin.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdTermin.DataMember = "ST_TERMIN"
        Me.grdTermin.GroupByBoxVisible = False
        Me.grdTermin.IndexMember = "TER_ID"
        Me.grdTermin.Location = New System.Drawing.Point(10, 72)
        Me.grdTermin.Name = "grdTermin"
        Me.grdTermin.Size = New System.Drawing.Size(470, 184)
        Me.grdTermin.TabIndex = 2
        '
        'lblAnzahl
        '
        Me.lblAnzahl.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblAnzahl.Location = New System.Drawing.Point(10, 270)
        Me.lblAnzahl.Name = "lblAnzahl"
        Me.lblAnzahl.Size = New System.Drawing.Size(200, 14)
        Me.lblAnzahl.TabIndex = 3
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(314, 266)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 24)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(400, 266)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 24)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "Abbrechen"
        '
        'dbcSerie
        '
        Me.dbcSerie.CommandText = "select * from ST_SERIE where SER_ID = ?"
        Me.dbcSerie.Name = "dbcSerie"
        Me.dbcSerie.Parameters.Add(Me.dbpSerieSerId)
        Me.dbcSerie.PrimaryKey = "SER_ID"
        Me.dbcSerie.TableName = "ST_SERIE"
        Me.dbcSerie.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpSerieSerId
        '
        Me.dbpSerieSerId.DbType = System.Data.DbType.Int32
        Me.dbpSerieSerId.ParameterName = "@ser_id"
        '
        'dbcSerieGuid
        '
        Me.dbcSerieGuid.CommandText = "select SER_ID from ST_SERIE where SER_GUID = ?"
        Me.dbcSerieGuid.Name = "dbcSerieGuid"
        Me.dbcSerieGuid.Parameters.Add(Me.dbpSerieGuidSerGuid)
        Me.dbcSerieGuid.PrimaryKey = "SER_ID"
        Me.dbcSerieGuid.TableName = "ST_SERIE"
        Me.dbcSerieGuid.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpSerieGuidSerGuid
        '
        Me.dbpSerieGuidSerGuid.DbType = System.Data.DbType.Guid
        Me.dbpSerieGuidSerGuid.ParameterName = "@ser_guid"
        '
        'dbcInitSerie
        '
        Me.dbcInitSerie.CommandText = "PRC_INIT_SERIE"
        Me.dbcInitSerie.CommandTimeout = 0
        Me.dbcInitSerie.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcInitSerie.HasResult = False
        Me.dbcInitSerie.Name = "dbcInitSerie"
        Me.dbcInitSerie.Parameters.Add(Me.dbpInitSerieBenKurz)
        Me.dbcInitSerie.Parameters.Add(Me.dbpInitSerieAnmZeit)
        Me.dbcInitSerie.Parameters.Add(Me.dbpInitSerieSerId)
        Me.dbcInitSerie.Parameters.Add(Me.dbpInitSerieMaxBeginn)
        Me.dbcInitSerie.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpInitSerieBenKurz
        '
        Me.dbpInitSerieBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpInitSerieAnmZeit
        '
        Me.dbpInitSerieAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpInitSerieAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpInitSerieSerId
        '
        Me.dbpInitSerieSerId.DbType = System.Data.DbType.Int32
        Me.dbpInitSerieSerId.ParameterName = "@ser_id"
        '
        'dbpInitSerieMaxBeginn
        '
        Me.dbpInitSerieMaxBeginn.DbType = System.Data.DbType.DateTime
        Me.dbpInitSerieMaxBeginn.ParameterName = "@ser_maxbeginn"
        '
        'dbcTermin
        '
        Me.dbcTermin.CommandText = "select TER_ID, TER_BEGINN, TER_STATUS, TER_MIT_KURZ, TER_RAU_KURZ, TER_GER_KURZ from ST_TERMIN" & _
            " where TER_SER_ID = ? and TER_DELETED = 0 order by TER_BEGINN"
        Me.dbcTermin.Name = "dbcTermin"
        Me.dbcTermin.Parameters.Add(Me.dbpTerminSerId)
        Me.dbcTermin.PrimaryKey = "TER_ID"
        Me.dbcTermin.TableName = "ST_TERMIN"
        Me.dbcTermin.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpTerminSerId
        '
        Me.dbpTerminSerId.DbType = System.Data.DbType.Int32
        Me.dbpTerminSerId.ParameterName = "@ser_id"
        '
        'SerieBuchenDialog
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(490, 300)
        Me.Controls.Add(Me.panData)
        Me.MinimumSize = New System.Drawing.Size(498, 330)
        Me.Name = "SerieBuchenDialog"
        Me.Text = "Serie buchen"
        Me.panData.ResumeLayout(False)
        CType(Me.grdTermin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
