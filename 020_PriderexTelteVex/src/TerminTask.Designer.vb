Partial Class TerminTask
    Inherits Priderex.Control.GridBase

    ' Die Dispose-Überschreibung bereinigt die Komponentenliste.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ' Wird vom Windows Form-Designer benötigt
    Private components As System.ComponentModel.IContainer

    Friend WithEvents dbcSelect As Priderex.Common.DbCommand
    Friend WithEvents grdTermin As Priderex.Control.GridExBase
    Friend WithEvents panData As System.Windows.Forms.Panel
    Friend WithEvents dbpSelectBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpSelectAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents menGehezu As System.Windows.Forms.MenuItem

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(TerminTask))
        Dim layout_grdTermin_Layout_0 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Me.dbcSelect = New Priderex.Common.DbCommand
        Me.dbpSelectBenKurz = New Priderex.Common.DbParameter
        Me.dbpSelectAnmZeit = New Priderex.Common.DbParameter
        Me.grdTermin = New Priderex.Control.GridExBase
        Me.panData = New System.Windows.Forms.Panel
        Me.menGehezu = New System.Windows.Forms.MenuItem
        Me.panBar.SuspendLayout()
        CType(Me.grdTermin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panData.SuspendLayout()
        Me.SuspendLayout()
        '
        'panBar
        '
        Me.panBar.Name = "panBar"
        Me.panBar.Size = New System.Drawing.Size(592, 26)
        '
        'barCommand
        '
        Me.barCommand.Name = "barCommand"
        Me.barCommand.Size = New System.Drawing.Size(592, 26)
        '
        'menContext
        '
        Me.menContext.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menGehezu})
        '
        'imlCommand
        '
        Me.imlCommand.ImageStream = CType(resources.GetObject("imlCommand.ImageStream"), System.Windows.Forms.ImageListStreamer)
        '
        'dbcSelect
        '
        Me.dbcSelect.CommandText = "PRC_FILL_TERMIN_KONFLIKT"
        Me.dbcSelect.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcSelect.HasResult = False
        Me.dbcSelect.Name = "dbcSelect"
        Me.dbcSelect.Parameters.Add(Me.dbpSelectBenKurz)
        Me.dbcSelect.Parameters.Add(Me.dbpSelectAnmZeit)
        Me.dbcSelect.PrimaryKey = "TER_ID"
        Me.dbcSelect.TableName = "ST_TERMIN"
        Me.dbcSelect.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpSelectBenKurz
        '
        Me.dbpSelectBenKurz.ParameterName = "@ben_kurz"
        Me.dbpSelectBenKurz.SourceVersion = System.Data.DataRowVersion.[Default]
        Me.dbpSelectBenKurz.ValueObject = resources.GetObject("dbpSelectBenKurz.ValueObject")
        '
        'dbpSelectAnmZeit
        '
        Me.dbpSelectAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpSelectAnmZeit.ParameterName = "@anm_zeit"
        Me.dbpSelectAnmZeit.SourceVersion = System.Data.DataRowVersion.[Default]
        Me.dbpSelectAnmZeit.ValueObject = resources.GetObject("dbpSelectAnmZeit.ValueObject")
        '
        'grdTermin
        '
        Me.grdTermin.AcceptsEscape = False
        Me.grdTermin.AllowDrag = True
        Me.grdTermin.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdTermin.AutoSizeColumns = False
        Me.grdTermin.BuiltInTextsData = "<LocalizableData ID=""LocalizableStrings"" Collection=""true""><GroupByBoxInfo>Spal" & _
            "tenüberschrift hierhin ziehen, um nach dieser Spalte zu gruppieren</GroupByBoxIn" & _
            "fo><CalendarNoneButton>Kein</CalendarNoneButton><CalendarTodayButton>Heute</Cale" & _
            "ndarTodayButton><RecordNavigator>Satz:|von</RecordNavigator></LocalizableData>"
        Me.grdTermin.DataMember = "ST_TERMIN"
        layout_grdTermin_Layout_0.LayoutString = "<GridEXLayoutData><RootTable><Columns Collection=""true""><Column0 ID=""TER_ID""><Data" & _
            "Member>TER_ID</DataMember><Key>TER_ID</Key><Position>0</Position><Visible>False<" & _
            "/Visible></Column0><Column1 ID=""TER_DATUM""><Caption>Tag</Caption><DataMember>T" & _
            "ER_DATUM</DataMember><FormatString>ddd</FormatString><Key>TER_DATUM</Key><Positi" & _
            "on>1</Position><Width>30</Width></Column1><Column2 ID=""TER_DATUM""><Caption>Datu" & _
            "m</Caption><DataMember>TER_DATUM</DataMember><FormatString>d</FormatString><Key>" & _
            "TER_DATUM</Key><Position>2</Position><Width>80</Width></Column2><Column3 ID=""TER" & _
            "_BEGINN""><Caption>Beginn</Caption><DataMember>TER_BEGINN</DataMember><FormatStr" & _
            "ing>HH:mm</FormatString><Key>TER_BEGINN</Key><Position>3</Position><Width>60</Wi" & _
            "dth></Column3><Column4 ID=""TER_ENDE""><Caption>Ende</Caption><DataMember>TER_EN" & _
            "DE</DataMember><FormatString>HH:mm</FormatString><Key>TER_ENDE</Key><Position>4<" & _
            "/Position><Width>60</Width></Column4><Column5 ID=""TER_LEI_KURZ""><Caption>Leistu" & _
            "ng</Caption><DataMember>TER_LEI_KURZ</DataMember><Key>TER_LEI_KURZ</Key><Positio" & _
            "n>5</Position><Width>60</Width><UpDownMinimum>1</UpDownMinimum></Column5><Column" & _
            "6 ID=""TER_MIT_ID""><DataMember>TER_MIT_ID</DataMember><Key>TER_MIT_ID</Key><Pos" & _
            "ition>6</Position><Visible>False</Visible></Column6><Column7 ID=""TER_MIT_KURZ"">" & _
            "<Caption>Mitarbeiter</Caption><DataMember>TER_MIT_KURZ</DataMember><Key>TER_MIT_" & _
            "KURZ</Key><Position>7</Position><Width>60</Width></Column7><Column8 ID=""TER_RAU" & _
            "_ID""><DataMember>TER_RAU_ID</DataMember><Key>TER_RAU_ID</Key><Position>8</Posit" & _
            "ion><Visible>False</Visible></Column8><Column9 ID=""TER_RAU_KURZ""><Caption>Raum" & _
            "</Caption><DataMember>TER_RAU_KURZ</DataMember><Key>TER_RAU_KURZ</Key><Position>" & _
            "9</Position><Width>60</Width></Column9><Column10 ID=""TER_GER_ID""><DataMember>T" & _
            "ER_GER_ID</DataMember><Key>TER_GER_ID</Key><Position>10</Position><Visible>False" & _
            "</Visible></Column10><Column11 ID=""TER_GER_KURZ""><Caption>Gerät</Caption><Data" & _
            "Member>TER_GER_KURZ</DataMember><Key>TER_GER_KURZ</Key><Position>11</Position><W" & _
            "idth>60</Width></Column11><Column12 ID=""TER_PAT_NAME""><Caption>Patient</Captio" & _
            "n><DataMember>TER_PAT_NAME</DataMember><Key>TER_PAT_NAME</Key><Position>12</Posi" & _
            "tion></Column12></Columns><GroupCondition ID="""" /><RowHeight>20</RowHeight><Sor" & _
            "tKeys Collection=""true""><SortKey0 ID=""SortKey0""><ColIndex>2</ColIndex></SortKe" & _
            "y0><SortKey1 ID=""SortKey1""><ColIndex>3</ColIndex></SortKey1></SortKeys></RootTa" & _
            "ble></GridEXLayoutData>"
        Me.grdTermin.DesignTimeLayout = layout_grdTermin_Layout_0
        Me.grdTermin.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdTermin.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdTermin.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.NextCell
        Me.grdTermin.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic
        Me.grdTermin.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
        Me.grdTermin.FocusCellFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdTermin.FocusStyle = Janus.Windows.GridEX.FocusStyle.Solid
        Me.grdTermin.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.grdTermin.GroupByBoxFormatStyle.BackColor = System.Drawing.SystemColors.Desktop
        Me.grdTermin.GroupByBoxVisible = False
        Me.grdTermin.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightInactive
        Me.grdTermin.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.AllCharacters
        Me.grdTermin.IndexMember = "TER_ID"
        Me.grdTermin.Location = New System.Drawing.Point(0, 0)
        Me.grdTermin.Name = "grdTermin"
        Me.grdTermin.RecordNavigator = True
        Me.grdTermin.Size = New System.Drawing.Size(592, 344)
        Me.grdTermin.TabIndex = 0
        Me.grdTermin.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ColumnNavigation
        Me.grdTermin.TextMember = "TER_PAT_NAME"
        '
        'panData
        '
        Me.panData.Controls.Add(Me.grdTermin)
        Me.panData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panData.Location = New System.Drawing.Point(0, 26)
        Me.panData.Name = "panData"
        Me.panData.Size = New System.Drawing.Size(592, 344)
        Me.panData.TabIndex = 3
        '
        'menGehezu
        '
        Me.menGehezu.Index = 7
        Me.menGehezu.Text = "&Gehe zu"
        '
        'TerminTask
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(592, 370)
        Me.Controls.Add(Me.panData)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "TerminTask"
        Me.Text = "Aufgaben Termine"
        Me.Controls.SetChildIndex(Me.panBar, 0)
        Me.Controls.SetChildIndex(Me.panData, 0)
        Me.panBar.ResumeLayout(False)
        CType(Me.grdTermin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panData.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
