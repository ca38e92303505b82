Partial Class PlanSchichtwechselDialog
    Inherits Priderex.Control.DialogBase

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents grdPlan As Priderex.Control.GridExBase
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnRemove As System.Windows.Forms.Button

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PlanSchichtwechselDialog))
        Dim GridEXLayout1 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.grdPlan = New Priderex.Control.GridExBase()
        Me.dbcFillPlan = New Priderex.Common.DbCommand()
        Me.dbpFillPlanBenKurz = New Priderex.Common.DbParameter()
        Me.dbpFillPlanAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpFillPlanTyp = New Priderex.Common.DbParameter()
        Me.dbpFillPlanMitId = New Priderex.Common.DbParameter()
        Me.dbpFillPlanRauId = New Priderex.Common.DbParameter()
        Me.dbpFillPlanGerId = New Priderex.Common.DbParameter()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.btnRemove = New System.Windows.Forms.Button()
        Me.menContext = New System.Windows.Forms.ContextMenu()
        Me.menAdd = New System.Windows.Forms.MenuItem()
        Me.menRemove = New System.Windows.Forms.MenuItem()
        Me.dtsPlan = New Priderex.Common.DbDataSet()
        Me.dbcClearPlan = New Priderex.Common.DbCommand()
        Me.dbpClearPlanBenKurz = New Priderex.Common.DbParameter()
        Me.dbpClearPlanAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpClearPlanTyp = New Priderex.Common.DbParameter()
        Me.dbpClearPlanMitId = New Priderex.Common.DbParameter()
        Me.dbpClearPlanRauId = New Priderex.Common.DbParameter()
        Me.dbpClearPlanGerId = New Priderex.Common.DbParameter()
        Me.dbcInsertPlan = New Priderex.Common.DbCommand()
        Me.dbpInsertPlanBenKurz = New Priderex.Common.DbParameter()
        Me.dbpInsertPlanAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpInsertPlanTyp = New Priderex.Common.DbParameter()
        Me.dbpInsertPlanWochentag = New Priderex.Common.DbParameter()
        Me.dbpInsertPlanBeginn = New Priderex.Common.DbParameter()
        Me.dbpInsertPlanEnde = New Priderex.Common.DbParameter()
        Me.dbpInsertPlanMitId = New Priderex.Common.DbParameter()
        Me.dbpInsertPlanRauId = New Priderex.Common.DbParameter()
        Me.dbpInsertPlanGerId = New Priderex.Common.DbParameter()
        Me.dbpInsertPlanPatId = New Priderex.Common.DbParameter()
        Me.dbpInsertPlanWert = New Priderex.Common.DbParameter()
        Me.dbpInsertPlanStatus = New Priderex.Common.DbParameter()
        Me.dbpInsertPlanGuid = New Priderex.Common.DbParameter()
        CType(Me.grdPlan, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'barCommand
        '
        Me.barCommand.Size = New System.Drawing.Size(434, 26)
        Me.barCommand.TabIndex = 0
        '
        'imlCommand
        '
        Me.imlCommand.ImageStream = CType(resources.GetObject("imlCommand.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlCommand.Images.SetKeyName(0, "Speichern.ico")
        Me.imlCommand.Images.SetKeyName(1, "Loeschen.ico")
        Me.imlCommand.Images.SetKeyName(2, "Frage.ico")
        '
        'grdPlan
        '
        Me.grdPlan.AcceptsEscape = False
        Me.grdPlan.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdPlan.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdPlan.AutoSizeColumns = False
        Me.grdPlan.BuiltInTextsData = resources.GetString("grdPlan.BuiltInTextsData")
        Me.grdPlan.CollapseCheckEnabled = False
        Me.grdPlan.DataMember = "ST_PLAN"
        GridEXLayout1.LayoutString = resources.GetString("GridEXLayout1.LayoutString")
        Me.grdPlan.DesignTimeLayout = GridEXLayout1
        Me.grdPlan.EnterKeyBehavior = CType(2, Janus.Windows.GridEX.EnterKeyBehavior)
        Me.grdPlan.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
        Me.grdPlan.FocusCellFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdPlan.FocusStyle = CType(1, Janus.Windows.GridEX.FocusStyle)
        Me.grdPlan.GroupByBoxFormatStyle.BackColor = System.Drawing.SystemColors.Desktop
        Me.grdPlan.GroupByBoxVisible = False
        Me.grdPlan.HideSelection = CType(2, Janus.Windows.GridEX.HideSelection)
        Me.grdPlan.IncrementalSearchMode = CType(2, Janus.Windows.GridEX.IncrementalSearchMode)
        Me.grdPlan.IndexMember = "PLA_ID"
        Me.grdPlan.Location = New System.Drawing.Point(6, 28)
        Me.grdPlan.Name = "grdPlan"
        Me.grdPlan.RecordNavigator = True
        Me.grdPlan.Size = New System.Drawing.Size(420, 180)
        Me.grdPlan.TabIndex = 1
        Me.grdPlan.TabKeyBehavior = CType(1, Janus.Windows.GridEX.TabKeyBehavior)
        Me.grdPlan.TextMember = ""
        '
        'dbcFillPlan
        '
        Me.dbcFillPlan.CommandText = "PRC_FILL_PLAN_TYP"
        Me.dbcFillPlan.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcFillPlan.HasResult = False
        Me.dbcFillPlan.Name = "dbcFillPlan"
        Me.dbcFillPlan.Parameters.Add(Me.dbpFillPlanBenKurz)
        Me.dbcFillPlan.Parameters.Add(Me.dbpFillPlanAnmZeit)
        Me.dbcFillPlan.Parameters.Add(Me.dbpFillPlanTyp)
        Me.dbcFillPlan.Parameters.Add(Me.dbpFillPlanMitId)
        Me.dbcFillPlan.Parameters.Add(Me.dbpFillPlanRauId)
        Me.dbcFillPlan.Parameters.Add(Me.dbpFillPlanGerId)
        Me.dbcFillPlan.PrimaryKey = "PLA_ID"
        Me.dbcFillPlan.TableName = "ST_PLAN"
        Me.dbcFillPlan.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpFillPlanBenKurz
        '
        Me.dbpFillPlanBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpFillPlanAnmZeit
        '
        Me.dbpFillPlanAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpFillPlanAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpFillPlanTyp
        '
        Me.dbpFillPlanTyp.DbType = System.Data.DbType.[Int32]
        Me.dbpFillPlanTyp.ParameterName = "@typ"
        Me.dbpFillPlanTyp.Value = "-1"
        '
        'dbpFillPlanMitId
        '
        Me.dbpFillPlanMitId.DbType = System.Data.DbType.[Int32]
        Me.dbpFillPlanMitId.ParameterName = "@mit_id"
        '
        'dbpFillPlanRauId
        '
        Me.dbpFillPlanRauId.DbType = System.Data.DbType.[Int32]
        Me.dbpFillPlanRauId.ParameterName = "@rau_id"
        '
        'dbpFillPlanGerId
        '
        Me.dbpFillPlanGerId.DbType = System.Data.DbType.[Int32]
        Me.dbpFillPlanGerId.ParameterName = "@ger_id"
        '
        'btnAdd
        '
        Me.btnAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAdd.Location = New System.Drawing.Point(260, 216)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(80, 24)
        Me.btnAdd.TabIndex = 2
        Me.btnAdd.Text = "&Hinzufügen"
        '
        'btnRemove
        '
        Me.btnRemove.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRemove.Location = New System.Drawing.Point(346, 216)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(80, 24)
        Me.btnRemove.TabIndex = 3
        Me.btnRemove.Text = "&Entfernen"
        '
        'menContext
        '
        Me.menContext.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menAdd, Me.menRemove})
        '
        'menAdd
        '
        Me.menAdd.Index = 0
        Me.menAdd.Text = "&Hinzufügen"
        '
        'menRemove
        '
        Me.menRemove.Index = 1
        Me.menRemove.Text = "&Entfernen"
        '
        'dtsPlan
        '
        Me.dtsPlan.IndexValue = Nothing
        Me.dtsPlan.Name = "dtsPlan"
        '
        'dbcClearPlan
        '
        Me.dbcClearPlan.CommandText = "PRC_CLEAR_PLAN_TYP"
        Me.dbcClearPlan.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcClearPlan.HasResult = False
        Me.dbcClearPlan.Name = "dbcClearPlan"
        Me.dbcClearPlan.Parameters.Add(Me.dbpClearPlanBenKurz)
        Me.dbcClearPlan.Parameters.Add(Me.dbpClearPlanAnmZeit)
        Me.dbcClearPlan.Parameters.Add(Me.dbpClearPlanTyp)
        Me.dbcClearPlan.Parameters.Add(Me.dbpClearPlanMitId)
        Me.dbcClearPlan.Parameters.Add(Me.dbpClearPlanRauId)
        Me.dbcClearPlan.Parameters.Add(Me.dbpClearPlanGerId)
        Me.dbcClearPlan.PrimaryKey = ""
        Me.dbcClearPlan.TableName = ""
        Me.dbcClearPlan.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpClearPlanBenKurz
        '
        Me.dbpClearPlanBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpClearPlanAnmZeit
        '
        Me.dbpClearPlanAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpClearPlanAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpClearPlanTyp
        '
        Me.dbpClearPlanTyp.DbType = System.Data.DbType.[Int32]
        Me.dbpClearPlanTyp.ParameterName = "@typ"
        Me.dbpClearPlanTyp.Value = "-1"
        '
        'dbpClearPlanMitId
        '
        Me.dbpClearPlanMitId.DbType = System.Data.DbType.[Int32]
        Me.dbpClearPlanMitId.ParameterName = "@mit_id"
        '
        'dbpClearPlanRauId
        '
        Me.dbpClearPlanRauId.DbType = System.Data.DbType.[Int32]
        Me.dbpClearPlanRauId.ParameterName = "@rau_id"
        '
        'dbpClearPlanGerId
        '
        Me.dbpClearPlanGerId.DbType = System.Data.DbType.[Int32]
        Me.dbpClearPlanGerId.ParameterName = "@ger_id"
        '
        'dbcInsertPlan
        '
        Me.dbcInsertPlan.CommandText = "PRC_INSERT_PLAN"
        Me.dbcInsertPlan.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcInsertPlan.HasResult = False
        Me.dbcInsertPlan.Name = "dbcInsertPlan"
        Me.dbcInsertPlan.Parameters.Add(Me.dbpInsertPlanBenKurz)
        Me.dbcInsertPlan.Parameters.Add(Me.dbpInsertPlanAnmZeit)
        Me.dbcInsertPlan.Parameters.Add(Me.dbpInsertPlanTyp)
        Me.dbcInsertPlan.Parameters.Add(Me.dbpInsertPlanWochentag)
        Me.dbcInsertPlan.Parameters.Add(Me.dbpInsertPlanBeginn)
        Me.dbcInsertPlan.Parameters.Add(Me.dbpInsertPlanEnde)
        Me.dbcInsertPlan.Parameters.Add(Me.dbpInsertPlanMitId)
        Me.dbcInsertPlan.Parameters.Add(Me.dbpInsertPlanRauId)
        Me.dbcInsertPlan.Parameters.Add(Me.dbpInsertPlanGerId)
        Me.dbcInsertPlan.Parameters.Add(Me.dbpInsertPlanPatId)
        Me.dbcInsertPlan.Parameters.Add(Me.dbpInsertPlanWert)
        Me.dbcInsertPlan.Parameters.Add(Me.dbpInsertPlanStatus)
        Me.dbcInsertPlan.Parameters.Add(Me.dbpInsertPlanGuid)
        Me.dbcInsertPlan.PrimaryKey = ""
        Me.dbcInsertPlan.TableName = ""
        Me.dbcInsertPlan.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpInsertPlanBenKurz
        '
        Me.dbpInsertPlanBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpInsertPlanAnmZeit
        '
        Me.dbpInsertPlanAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpInsertPlanAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpInsertPlanTyp
        '
        Me.dbpInsertPlanTyp.DbType = System.Data.DbType.[Int32]
        Me.dbpInsertPlanTyp.ParameterName = "@typ"
        Me.dbpInsertPlanTyp.Value = "-1"
        '
        'dbpInsertPlanWochentag
        '
        Me.dbpInsertPlanWochentag.DbType = System.Data.DbType.[Int32]
        Me.dbpInsertPlanWochentag.ParameterName = "@wochentag"
        '
        'dbpInsertPlanBeginn
        '
        Me.dbpInsertPlanBeginn.DbType = System.Data.DbType.DateTime
        Me.dbpInsertPlanBeginn.ParameterName = "@beginn"
        '
        'dbpInsertPlanEnde
        '
        Me.dbpInsertPlanEnde.DbType = System.Data.DbType.DateTime
        Me.dbpInsertPlanEnde.ParameterName = "@ende"
        '
        'dbpInsertPlanMitId
        '
        Me.dbpInsertPlanMitId.DbType = System.Data.DbType.[Int32]
        Me.dbpInsertPlanMitId.ParameterName = "@mit_id"
        '
        'dbpInsertPlanRauId
        '
        Me.dbpInsertPlanRauId.DbType = System.Data.DbType.[Int32]
        Me.dbpInsertPlanRauId.ParameterName = "@rau_id"
        '
        'dbpInsertPlanGerId
        '
        Me.dbpInsertPlanGerId.DbType = System.Data.DbType.[Int32]
        Me.dbpInsertPlanGerId.ParameterName = "@ger_id"
        '
        'dbpInsertPlanPatId
        '
        Me.dbpInsertPlanPatId.DbType = System.Data.DbType.[Int32]
        Me.dbpInsertPlanPatId.ParameterName = "@pat_id"
        '
        'dbpInsertPlanWert
        '
        Me.dbpInsertPlanWert.DbType = System.Data.DbType.[Int32]
        Me.dbpInsertPlanWert.ParameterName = "@wert"
        Me.dbpInsertPlanWert.Value = "0"
        '
        'dbpInsertPlanStatus
        '
        Me.dbpInsertPlanStatus.ParameterName = "@status"
        Me.dbpInsertPlanStatus.Value = "SCHICHTWECHSEL"
        '
        'dbpInsertPlanGuid
        '
        Me.dbpInsertPlanGuid.DbType = System.Data.DbType.Guid
        Me.dbpInsertPlanGuid.ParameterName = "@guid"
        '
        'PlanSchichtwechselDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(434, 244)
        Me.Controls.Add(Me.btnRemove)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.grdPlan)
        Me.Dirty = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(250, 200)
        Me.Name = "PlanSchichtwechselDialog"
        Me.Text = "Schichtwechsel"
        Me.Controls.SetChildIndex(Me.grdPlan, 0)
        Me.Controls.SetChildIndex(Me.btnAdd, 0)
        Me.Controls.SetChildIndex(Me.btnRemove, 0)
        Me.Controls.SetChildIndex(Me.barCommand, 0)
        CType(Me.grdPlan, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents menContext As System.Windows.Forms.ContextMenu
    Friend WithEvents menAdd As System.Windows.Forms.MenuItem
    Friend WithEvents menRemove As System.Windows.Forms.MenuItem
    Friend WithEvents dtsPlan As Priderex.Common.DbDataSet
    Friend WithEvents dbcFillPlan As Priderex.Common.DbCommand
    Friend WithEvents dbpFillPlanBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpFillPlanAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpFillPlanTyp As Priderex.Common.DbParameter
    Friend WithEvents dbpFillPlanMitId As Priderex.Common.DbParameter
    Friend WithEvents dbpFillPlanRauId As Priderex.Common.DbParameter
    Friend WithEvents dbpFillPlanGerId As Priderex.Common.DbParameter
    Friend WithEvents dbcClearPlan As Priderex.Common.DbCommand
    Friend WithEvents dbpClearPlanBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpClearPlanAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpClearPlanTyp As Priderex.Common.DbParameter
    Friend WithEvents dbpClearPlanMitId As Priderex.Common.DbParameter
    Friend WithEvents dbpClearPlanRauId As Priderex.Common.DbParameter
    Friend WithEvents dbpClearPlanGerId As Priderex.Common.DbParameter
    Friend WithEvents dbcInsertPlan As Priderex.Common.DbCommand
    Friend WithEvents dbpInsertPlanBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertPlanAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertPlanTyp As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertPlanWochentag As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertPlanBeginn As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertPlanEnde As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertPlanMitId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertPlanRauId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertPlanGerId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertPlanPatId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertPlanWert As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertPlanStatus As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertPlanGuid As Priderex.Common.DbParameter
End Class
