Imports DotNetWidgets
Imports Janus.Windows.GridEX
Imports Priderex.Common

''' <summary>
''' Dialogfenster mit enthaltendem Grid, darauf optimiert die Basis für eine Stammdatenmaske zu bilden
''' </summary>
''' <remarks>Erbt von FormBase, machtallerdings auch einige neue Funktionen verfügbar</remarks>
Public Class GridBase
    Inherits FormBase

#Region "Fields"
    Private m_Caller As System.Windows.Forms.Control
    Private m_DeletedStyle As Janus.Windows.GridEX.GridEXFormatStyle
    Private m_EditRights As String
    Private WithEvents m_GridControl As GridExBase
    Private m_InactiveStyle As Janus.Windows.GridEX.GridEXFormatStyle
    Private m_LocatorControl As DotNetWidgets.DotNetToolbarTextBoxItem
    Private m_StatusMember As String
    Private m_TableName As String
    Private m_TablePrefix As String
    Private WithEvents m_Timer As System.Windows.Forms.Timer
    Private m_Timestamp As Date
    ''' <summary>
    ''' RowChanged is raised only when the edit dialog returns OK.
    ''' </summary>
    Public Event RowChanged()
    Public Event RowDeleted()
    Public Event RowInserted()
#End Region

#Region "Functions"
    Public Sub New()
        MyBase.New()
        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie den Initialisierungscode nach dem Aufruf von InitializeComponent() hinzu.

        ' Fonts für die ausgeblendeten Datensätze initialisieren
        m_DeletedStyle = New Janus.Windows.GridEX.GridEXFormatStyle
        ' Both styles are created once and shared by every formatted row.
        m_DeletedStyle.FontStrikeout = Janus.Windows.GridEX.TriState.True
        m_InactiveStyle = New Janus.Windows.GridEX.GridEXFormatStyle
        m_InactiveStyle.FontItalic = Janus.Windows.GridEX.TriState.True

        ' Hilfe-Button anzeigen, falls die Applikation über eine Hilfe verfügt
        If FormBase.HelpActive = False Then
            btnHelp.Visible = False
        End If

    End Sub
#End Region

#Region "Properties"
#Region "Options"
    ''' <summary>
    ''' Gibt an, ob die Ansicht im Abstand von TimerInterval automatisch auf Änderungen geprüft wird.
    ''' </summary>
    ''' <value>Boolean-Wert</value>
    ''' <returns>True, wenn das OnTimer-Ereignis aktiv ist ansonsten False.</returns>
    ''' <remarks>Die Prüfung ist nur möglich, wenn TableName gesetzt ist. Methode Refresh wird durch das OnTimer-Ereignis
    ''' nur durchgeführt, wenn für das Tabellen-Objekt seit dem letzten Abruf Änderungen gemeldet werden.</remarks>
    Public Overridable Property AutoRefresh() As Boolean
        Get
            ' False when the timer was never created.
            If m_Timer Is Nothing = False Then Return m_Timer.Enabled Else Return False
        End Get
        Set(ByVal Value As Boolean)
            ' With an empty TableName the setter does nothing at all. Until a table name is set,
            ' AutoRefresh cannot be switched off either.
            If TableName > "" Then
                ' Setting True with a TimerInterval of 0 or less behaves like setting False.
                If Value And TimerInterval > 0 Then
                    If m_Timer Is Nothing Then
                        m_Timer = New System.Windows.Forms.Timer
                        ' The interval is read only when the timer is created. A later change of
                        ' TimerInterval does not reach an existing timer.
                        m_Timer.Interval = TimerInterval
                        AddHandler m_Timer.Tick, AddressOf TimerTickHandler
                        m_Timer.Start()
                    Else
                        m_Timer.Enabled = True
                    End If
                    ' Resetting the timestamp means changes made before auto refresh was switched
                    ' on do not trigger a refresh.
                    m_Timestamp = DbCommand.GetDate
                Else
                    If m_Timer Is Nothing = False Then m_Timer.Enabled = False
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Gibt an, ob die Ansicht nur zur Auswahl eines Datensatzes dient
    ''' </summary>
    ''' <value>Control als Aufrufer</value>
    ''' <returns>Control oder Nothing</returns>
    ''' <remarks></remarks>
    Public Overridable Property Caller() As System.Windows.Forms.Control
        Get
            Return m_Caller
        End Get
        Set(ByVal Value As System.Windows.Forms.Control)
            m_Caller = Value
            ' A picker opened from a topmost form must be topmost too, or it would open behind its
            ' caller.
            If Not m_Caller Is Nothing AndAlso Not m_Caller.FindForm() Is Nothing Then TopMost = m_Caller.FindForm().TopMost
            ' A caller switches the window to select mode: the toolbar and the Select item are
            ' shown, and the Print button is hidden.
            panBar.Visible = Not m_Caller Is Nothing
            menSelect.Visible = Not m_Caller Is Nothing
            ' The separator is needed only when both Select and the edit items are shown.
            menBreak1.Visible = Not m_Caller Is Nothing AndAlso HasDialog
            btnPrint.Visible = m_Caller Is Nothing
        End Set
    End Property
    ''' <summary>
    ''' Berechtigungen, die zur Bearbeitung der Daten notwendig sind
    ''' </summary>
    ''' <value>Berechtigungscode, der in den Benutzerrechten enthalten sein muss (Benutzerrechte "*" für vollen Zugriff)</value>
    ''' <returns>Benötigte Berechtigungen für die Bearbeitung</returns>
    ''' <remarks></remarks>
    Public Property EditRights() As String
        Get
            Return m_EditRights
        End Get
        Set(ByVal Value As String)
            m_EditRights = Value
        End Set
    End Property
    Public Property GridControl() As GridExBase
        Get
            Return m_GridControl
        End Get
        Set(ByVal Value As GridExBase)
            m_GridControl = Value
            If m_GridControl Is Nothing = False Then
                ' The context menu and the start focus follow the grid. A derived form must set
                ' GridControl before the window is shown, because Activate, Refresh and
                ' CheckButtons use it.
                m_GridControl.ContextMenu = menContext
                StartControl = m_GridControl
            End If
        End Set
    End Property
    ''' <summary>
    '''  Gibt an, ob Datensatz bearbeitbar oder nur auswählbar sein soll
    ''' </summary>
    ''' <value></value>
    ''' <returns>True, wenn Daten auch bearbeitet werden sollen</returns>
    ''' <remarks></remarks>
    Public Overridable ReadOnly Property HasDialog() As Boolean
        Get
            Return True
        End Get
    End Property
    ''' <summary>
    ''' Gibt an, ob der aktuell selektierte Datensatz ausgeblendet ist
    ''' </summary>
    ''' <value>True, wenn der Datensatz ausgeblendet ist</value>
    ''' <returns>True, wenn der Datensatz ausgeblendet ist</returns>
    ''' <remarks>Datensätze können ausgeblendet bzw. wieder eingeblendet werden. Ausgeblendete
    ''' Datensätze werden kursiv dargestellt</remarks>
    Public ReadOnly Property IsRowDeactivated() As Boolean
        Get
            Dim result As Boolean = False
            If StatusMember > "" Then
                ' A missing row or a missing column counts as not deactivated.
                Try : result = DataConvert.ReadString(GridControl.GetValue(StatusMember)) = "I" : Catch : End Try
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Zusätzliches Control, in dem der Suchtext angezeigt wird
    ''' </summary>
    ''' <value>Sichtbares Steuerelement für den Suchtext</value>
    ''' <returns>Sichtbares Steuerelement</returns>
    ''' <remarks>Der Suchtext wird beim Setzen von LocatorText zusätzlich in dieses Control übernommen.</remarks>
    Public Property LocatorControl() As DotNetWidgets.DotNetToolbarTextBoxItem
        Get
            Return m_LocatorControl
        End Get
        Set(ByVal Value As DotNetWidgets.DotNetToolbarTextBoxItem)
            m_LocatorControl = Value
        End Set
    End Property
    ''' <summary>
    ''' Standardtext, nach dem oder mit dem gesucht bzw. positioniert werden soll
    ''' </summary>
    ''' <value>Suchtext als Char-String</value>
    ''' <returns>Suchtext als Char-String</returns>
    ''' <remarks>Der Text wird in der TextBox der Laufleiste angezeigt und beim Tippen im Grid erweitert.</remarks>
    Public Property LocatorText() As String
        Get
            Return txtSearch.Text
        End Get
        Set(ByVal Value As String)
            txtSearch.Text = Value
            If LocatorControl Is Nothing = False Then LocatorControl.Text = Value
        End Set
    End Property
    ''' <summary>
    ''' Menü-Eintrag Reportvorlage wird sichtbar gestellt
    ''' </summary>
    ''' <value>True, wenn die Reportvorlage angezeigt wird</value>
    ''' <returns>True, wenn die Reportvorlage angezeigt wird</returns>
    ''' <remarks></remarks>
    Public Property ReportVisible() As Boolean
        Get
            Return menPrintReport.Visible
        End Get
        Set(ByVal Value As Boolean)
            menPrintReport.Visible = Value
        End Set
    End Property
    ''' <summary>
    ''' Der aktuell selektierte Datensatz mit seiner Object-ID
    ''' </summary>
    ''' <value>Object-ID aus dem Datenkatalog</value>
    ''' <returns>Object-ID aus dem Datenkatalog</returns>
    ''' <remarks>Besteht der Index aus mehreren Werten, wird der erste Wert zurückgegeben.</remarks>
    Public ReadOnly Property SelectedId() As Object
        Get
            Dim il_Index As Object = SelectedIndex
            ' For a key made of several values, only the first value is returned.
            If TypeOf il_Index Is Object() Then Return CType(il_Index, Object())(0) Else Return il_Index
        End Get
    End Property
    Public Property SelectedIndex() As Object
        Get
            Return GridControl.SelectedIndex
        End Get
        Set(ByVal Value As Object)
            GridControl.SelectedIndex = Value
        End Set
    End Property
    ''' <summary>
    ''' Das stichwort, welches Spalte den Datenstatus festhält
    ''' </summary>
    ''' <value>Object-Name als Char-String</value>
    ''' <returns>Object-Name als Char-String</returns>
    ''' <remarks>Mittels dem Datenstatus kann ein Datensatz als ausgeblendet markiert werden. Ausgeblendete
    ''' Datensätze werden dann kursiv dargestellt</remarks>
    Public Property StatusMember() As String
        Get
            Return m_StatusMember
        End Get
        Set(ByVal Value As String)
            m_StatusMember = Value
        End Set
    End Property
    ''' <summary>
    ''' Der Name des durch dieses Fenster bearbeiteten Tabellen-Objekts innerhalb des Datenkatalogs
    ''' </summary>
    ''' <value>Tabellen-Objekt-Name als Char-String</value>
    ''' <returns>Tabellen-Objekt-Name als Char-String</returns>
    ''' <remarks></remarks>
    Public Property TableName() As String
        Get
            Return m_TableName
        End Get
        Set(ByVal Value As String)
            m_TableName = Value
        End Set
    End Property
    ''' <summary>
    ''' Der Tablespace-Prefix nach dem die Datenbanktabelle gesucht wird
    ''' </summary>
    ''' <value>Tablespace-Prefix als Char-String</value>
    ''' <returns>Tablespace-Prefix als Char-String</returns>
    ''' <remarks></remarks>
    Public Property TablePrefix() As String
        Get
            Return m_TablePrefix
        End Get
        Set(ByVal Value As String)
            m_TablePrefix = Value
        End Set
    End Property
#End Region
#End Region

#Region "Methods"
    ''' <summary>
    ''' Einstellen von Grundfunktionen beim Aktivieren des Fensters
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub Activate()

        ' Button-Verfügbarkeit prüfen
        CheckButtons()

        ' Suchtext wieder lokalisieren
        If LocatorText > "" Then Locate(LocatorText)

        ' Bei Auswahl stichwort lokalisieren
        If Not Caller Is Nothing Then

            ' Group By Balken verstecken
            GridControl.GroupByBoxVisible = False

            ' Index-Wert positionieren
            SelectedIndex = IndexValue

            ' First - Datensatz anwählen, wenn 'Positionierung nicht erfolgreich war
            If GridControl.SelectedItems.Count <= 0 Then GridControl.SelectFirst()
        End If

    End Sub
    ''' <summary>
    ''' Funktion nur zur Bearbeitung durch Überschreiben dieser Arbeit
    ''' </summary>
    ''' <returns>Der Code DialogResult</returns>
    ''' <remarks></remarks>
    Public Overridable Function Change() As DialogResult

        If CheckRights(True) = False Then Return DialogResult.Cancel

        ' Dialog erstellen
        Dim ilDialog As DialogBase = GetDialog()
        ' The dialog takes over TopMost so it does not open behind this window when this window is
        ' topmost.
        ilDialog.TopMost = Me.TopMost
        ilDialog.IndexValue = SelectedIndex

        ' Dialog ausführen
        Dim Result As DialogResult = ilDialog.ShowDialog()

        ' Rückgabewert
        If Result = DialogResult.OK Then RaiseEvent RowChanged()
        Return Result
    End Function
    ''' <summary>
    ''' Button-Verfügbarkeit abhängig von Dialog-Tätigkeit
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub CheckButtons()
        ' This only hides; commands hidden here are not shown again by this method.
        If HasDialog = False Then
            btnInsert.Visible = False
            btnChange.Visible = False
            btnDelete.Visible = False
            menInsert.Visible = False
            menChange.Visible = False
            menDeactivate.Visible = False
            menDelete.Visible = False
            GridControl.AllowAddNew = InheritableBoolean.False
        End If
    End Sub
    ''' <summary>
    ''' Berechtigungen auf Vorhandensein abprüfen
    ''' </summary>
    ''' <param name="rights">Die abzuprüfenden Berechtigungen</param>
    ''' <param name="showMessage">Wenn True wird im Fehlerfall eine Meldung eingeblendet</param>
    ''' <returns>True, wenn die Berechtigung vorhanden ist</returns>
    ''' <remarks>Diese Funktion steht als Prüfung abseits der Fensterberechtigungen zur verfügung.</remarks>
    Public Overridable Overloads Function CheckRights(ByVal rights As String, Optional ByVal showMessage As Boolean = True) As Boolean
        If rights > "" Then
            ' IndexOf is a substring test. User rights "ABCD" therefore grant EditRights "BC" as
            ' well as "B". "*" grants everything, and empty user rights always fail.
            If DbConnection.UserRights > "" AndAlso (DbConnection.UserRights.IndexOf(rights) >= 0 OrElse DbConnection.UserRights = "*") Then Return True
        Else
            ' When no rights are required, any non-empty user rights are enough.
            If DbConnection.UserRights > "" Then Return True
        End If
        If showMessage Then MessageBox.Show("Sie verfügen nicht über die Berechtigung, diese Funktion auszuführen.", "Sicherheitshinweis", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Return False
    End Function
    ''' <summary>
    ''' Berechtigungen auf Vorhandensein abprüfen und Fehlermeldungen abspielen
    ''' </summary>
    ''' <param name="showMessage">Wenn True wird im Fehlerfall eine Meldung eingeblendet</param>
    ''' <returns>True, wenn Berechtigung vorhanden ist</returns>
    ''' <remarks></remarks>
    Public Overridable Overloads Function CheckRights(Optional ByVal showMessage As Boolean = True) As Boolean
        ' Same rules as the overload above, with EditRights as the required code.
        If EditRights > "" Then
            If DbConnection.UserRights > "" AndAlso (DbConnection.UserRights.IndexOf(EditRights) >= 0 OrElse DbConnection.UserRights = "*") Then Return True
        Else
            If DbConnection.UserRights > "" Then Return True
        End If
        If showMessage Then MessageBox.Show("Sie verfügen nicht über die Berechtigung, diese Funktion auszuführen.", "Sicherheitshinweis", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Return False
    End Function
    ''' <summary>
    ''' Funktion nur zur Bearbeitung durch Ausblendung/Einblendung über Überschreiben dieser Arbeit
    ''' </summary>
    ''' <returns>Die Erfolgsmeldung als Boolean</returns>
    ''' <param name="activate">True, wenn Funktion zur Aktivierung benutzt werden soll</param>
    ''' <remarks></remarks>
    Public Overridable Function Deactivate(Optional ByVal activate As Boolean = False) As Boolean

        If CheckRights(True) = False Then Return False

        ' Positionierungswerte zwischenspeichern
        Dim ilText As String = GridControl.SelectedText
        ' Text and row are captured before the dialog runs, because the selected record may be
        ' gone afterwards.
        Dim ilRow As Integer = GridControl.Row

        ' Dialog erstellen
        Dim ldlgDialog As DialogBase = GetDialog()
        ldlgDialog.TopMost = Me.TopMost
        ldlgDialog.IndexValue = SelectedIndex

        ' Dialog-Funktion ausführen
        If ldlgDialog.Deactivate(activate) = True Then
            ' Objekt neu positionieren
            Relocate(ilText, ilRow)
            ' RowDeleted is raised only when a row is deactivated, not when it is activated again.
            ' When the dialog reports failure, the function returns its default False.
            If Not activate Then RaiseEvent RowDeleted()
            Return True
        End If
    End Function
    ''' <summary>
    ''' Funktion nur zur Bearbeitung durch Löschung über Überschreiben dieser Arbeit
    ''' </summary>
    ''' <returns>Die Erfolgsmeldung als Boolean</returns>
    ''' <remarks></remarks>
    Public Overridable Function Delete() As Boolean

        If CheckRights(True) = False Then Return False

        ' Positionierungswerte zwischenspeichern
        Dim ilText As String = GridControl.SelectedText
        Dim ilRow As Integer = GridControl.Row

        ' Dialog erstellen
        Dim ldlgDialog As DialogBase = GetDialog()
        ldlgDialog.TopMost = Me.TopMost
        ldlgDialog.IndexValue = SelectedIndex

        ' Dialog-Funktion ausführen
        If ldlgDialog.Delete() = True Then
            ' Objekt neu positionieren
            Relocate(ilText, ilRow)
            RaiseEvent RowDeleted()
            Return True
        End If
    End Function
    ''' <summary>
    ''' Dummy-Drag-Funktion
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub Drag()
        ' Eine Dummy-Funktion
    End Sub
    ''' <summary>
    ''' Funktion zur Übergabe der Instanz des Dialogfensters
    ''' wird in allen weiteren Funktionen abgerufen
    ''' </summary>
    ''' <returns>Verweis auf Dialog</returns>
    ''' <remarks>Diese Funktion ist zur Bearbeitung durch den User zuständig</remarks>
    Public Overridable Function GetDialog() As DialogBase
        ' Derived classes must override this. Change, Deactivate, Delete and Insert use the
        ' returned dialog directly.
        Return Nothing
    End Function
    ''' <summary>
    ''' Funktion nur zum Einfügen durch Überschreiben dieser Arbeit
    ''' </summary>
    ''' <returns>Der Index-Wert des neuen Datensatzes oder Nothing</returns>
    ''' <remarks></remarks>
    Public Overridable Function Insert() As Object

        If CheckRights(True) = False Then Return Nothing

        ' Nothing stays the result whenever the dialog is not confirmed with OK.
        Insert = Nothing

        ' Dialog erstellen
        Dim ilDialog As DialogBase = GetDialog()
        ilDialog.TopMost = Me.TopMost
        ilDialog.InsertMode = True

        ' Dialog-Funktion ausführen
        If ilDialog.ShowDialog() = DialogResult.OK Then

            ' After saving, the dialog's IndexValue is the key of the new record. OnInsert uses it
            ' to select that record after refilling.
            Insert = ilDialog.IndexValue
            RaiseEvent RowInserted()
        End If
    End Function
    ''' <summary>
    ''' Lokalisieren des gewünschten Suchtextes
    ''' </summary>
    ''' <param name="text">Der Suchtext</param>
    ''' <remarks></remarks>
    Public Overridable Sub Locate(ByVal text As String)
        If text > "" Then GridControl.SelectedText = text
    End Sub
    ''' <summary>
    ''' Drucken der Tabelle
    ''' </summary>
    ''' <param name="reportName">Anzugebende Vorlage</param>
    ''' <remarks></remarks>
    Public Overridable Sub Print(Optional ByVal reportName As String = "")
        GridControl.PrintPreview(False)
    End Sub
    ''' <summary>
    ''' Aktualisieren der gewünschten Positionierung
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub Refresh()
        ' The key is read before OnFill because filling replaces the rows. It is then used to find
        ' the same record again; without a previous selection the first row is taken.
        Dim al_Index As Object = SelectedIndex
        OnFill()
        If Not al_Index Is Nothing Then
            SelectedIndex = al_Index
        Else
            GridControl.SelectFirst()
        End If
    End Sub
    ''' <summary>
    ''' Relokalisieren des gewünschten Suchtextes
    ''' </summary>
    ''' <param name="text">Der Suchtext</param>
    ''' <remarks></remarks>
    Protected Overridable Sub Relocate(ByVal text As String)
        ' Drops one character from the end per try until a row is found, for example "Meier", then
        ' "Meie", then "Mei". If even one character finds nothing, the first row is selected.
        ' Empty text leaves the selection as it is.
        If text > "" Then
            Do While text > ""
                Locate(text)
                If SelectedIndex Is Nothing = False Then Exit Do
                text = text.Substring(0, text.Length - 1)
            Loop
            If SelectedIndex Is Nothing Then GridControl.SelectFirst()
        End If
    End Sub
    ''' <summary>
    ''' Relokalisierung des gewünschten Suchtextes mit einer Positionierung
    ''' </summary>
    ''' <param name="text">Der Suchtext</param>
    ''' <param name="row">Die zu Positonierende Zeile (bzw. der Datensatz)</param>
    ''' <remarks></remarks>
    Protected Overridable Sub Relocate(ByVal text As String, ByVal row As Integer)
        ' A row number inside the grid is kept. One past the end is clamped to the last row, so
        ' row 10 becomes 9 when 10 rows are left after a delete. Row 0 or an empty grid falls back
        ' to the text search.
        If row > 0 AndAlso GridControl.RowCount > 0 Then
            If row < GridControl.RowCount Then
                GridControl.Row = row
            Else
                GridControl.Row = GridControl.RowCount - 1
            End If
        Else
            Relocate(text)
        End If
    End Sub
    ''' <summary>
    ''' Funktion zur Übergabe der gesuchten Werte (Ein- oder mehrwertig)
    ''' </summary>
    ''' <returns>Der Suchwert als Object</returns>
    ''' <remarks>Diese Funktion ist zur Bearbeitung durch den User zuständig</remarks>
    Public Overridable Shadows Function [Select]() As Object
        Return SelectedIndex
    End Function
    ''' <summary>
    ''' Einstellen von Grundfunktionen und auffüllen von Kombofeldern beim Anzeigen des Fensters
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub Show(Optional ByVal doCustomize As Boolean = True)
        ' Anpassungen aufrufen
        If doCustomize Then Customize()

        ' Button-Verfügbarkeit prüfen
        CheckButtons()

        ' Verfügbarkeit der Stammdatensätze abprüfen
        Refresh()

        ' Customize has already run above, so the base is called with False.
        MyBase.Show(False)
    End Sub
    ''' <summary>
    ''' Einstellen von Grundfunktionen und auffüllen von Kombofeldern beim Anzeigen des Fensters
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Function ShowDialog() As DialogResult
        ' Button-Verfügbarkeit prüfen
        CheckButtons()

        ' Verfügbarkeit der Stammdatensätze abprüfen
        If Caller Is Nothing Then
            ' Without a caller the toolbar is shown for editing. Select stays hidden because there
            ' is no caller to return a value to.
            panBar.Visible = True
            btnSelect.Visible = False
        End If
        Refresh()

        Return MyBase.ShowDialog()
    End Function
#End Region

#Region "Event - Interface"
#Region "Button Event - Handler"
    Public Overridable Sub OnChange()

        Select Case GridControl.GetSelectedRowType()

            ' Standarddaten bearbeiten
            Case RowType.Record
                Dim il_Index As Object = SelectedIndex _
                  , ilText As String = GridControl.SelectedText _
                  , il_Row As Integer = GridControl.Row

                Select Case Change()
                    ' OK means the record was saved, so it is found again by its key. Abort
                    ' refills and falls back to position and text, because the key may no longer
                    ' exist. Any other result leaves the grid untouched.
                    Case DialogResult.OK : OnFill() : SelectedIndex = il_Index : Exit Sub
                    Case DialogResult.Abort : OnFill() : Relocate(ilText, il_Row) : Exit Sub
                    Case Else : Exit Sub
                End Select

                ' Neuen Datensatz einfügen
            Case RowType.NewRecord : OnInsert()
        End Select

    End Sub
    Public Overridable Sub OnDeactivate()
        If GridControl.GetSelectedRowType() = RowType.Record Then

            ' Stammdaten deaktivieren
            Dim il_Text As String = GridControl.SelectedText _
                , il_Row As Integer = GridControl.Row
            ' IsRowDeactivated is passed as the activate flag, so the command toggles. An inactive
            ' row is activated, an active row deactivated.
            If Deactivate(IsRowDeactivated) Then
                OnFill()

                ' Objekt neu positionieren
                Relocate(il_Text, il_Row)
            End If
        End If
    End Sub
    Public Overridable Sub OnDelete()
        If GridControl.GetSelectedRowType() = RowType.Record Then

            ' Stammdaten löschen
            Dim il_Text As String = GridControl.SelectedText _
                , il_Row As Integer = GridControl.Row
            If Delete() Then
                OnFill()

                ' Objekt neu positionieren
                Relocate(il_Text, il_Row)
            End If
        End If
    End Sub
    Public Overridable Sub OnDoubleClick()
        If Not Caller Is Nothing Then
            OnSelect()
        ElseIf btnChange.Visible Then
            OnChange()
        End If

    End Sub
    Public Overridable Sub OnDrag()
        If GridControl.GetSelectedRowType() = RowType.Record Then
            Drag()
        End If
    End Sub
    ''' <summary>
    ''' Funktion nur zum ermitteln der Verfügbaren Stammdaten durch Überschreiben dieser Arbeit
    ''' </summary>
    ''' <remarks>Es wird keine OnFill Routine benötigt, da Refresh die Funktion bereits aufruft</remarks>
    Public Overridable Sub OnFill()
        Activated = False
        ' The timestamp is taken before Fill. A change reported while the grid is loading then
        ' still counts as newer on the next poll and triggers another refresh, instead of being
        ' lost.
        m_Timestamp = DbCommand.GetDate
        ' The collapse check is switched off while rows are loaded and run once afterwards, not
        ' once for every row.
        GridControl.CollapseCheckEnabled = False
        Fill()
        GridControl.CheckCollapsed()
        GridControl.CollapseCheckEnabled = True
    End Sub
    ''' <summary>
    ''' Einstellen von ausgeblendeten Datensätzen bei der Ermittlung von Stammdaten
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overridable Sub OnGridFormattingRow(ByVal e As RowLoadEventArgs)

        ' Ausgeblendete Stammdaten kursiv darstellen
        If StatusMember > "" AndAlso Not e.Row.DataRow Is Nothing Then
            ' Rows without a DataRow are left unformatted. "D" gets strikeout, "I" italic, and any
            ' other status the normal style.
            Dim ilStatus As String = CType(e.Row.DataRow, DataRowView)(StatusMember).ToString
            Select Case ilStatus
                Case "D"
                    ' Gelöschte Datensätze durchstreichen
                    e.Row.RowStyle = m_DeletedStyle

                Case "I"
                    ' Ausgeblendete Datensätze kursiv darstellen
                    e.Row.RowStyle = m_InactiveStyle

                Case Else
            End Select
        End If

    End Sub
    Protected Overridable Sub OnGridSelectionChanged(ByVal e As System.EventArgs)
        ' Default ist keine Funktion
    End Sub
    Public Overridable Sub OnInsert()
        Dim ilIndex As Object = Insert()
        ' Nothing means the insert was cancelled or not permitted, so the grid is not refilled.
        If Not ilIndex Is Nothing Then
            OnFill()
            SelectedIndex = ilIndex
        End If
    End Sub
    Public Sub OnPrint()
        Print("")
    End Sub
    Public Overridable Sub OnPrintReport()
        Print("")
    End Sub
    ''' <summary>
    ''' Übernahme des ausgewählten Datensatzes
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub OnSelect()

        If GridControl.GetSelectedRowType() = RowType.Record Then
            ' Der Wert der Select-Funktion wird an das aufrufende Formular weitergeleitet
            IndexValue = [Select]()
            ' The window closes with OK only when Select returns a value. A derived class can
            ' return Nothing to keep the window open.
            If IndexValue Is Nothing = False Then
                Me.DialogResult = DialogResult.OK
                Me.Close()
            End If
        End If
    End Sub
    Public Overridable Sub OnTimer()
        Try
            ' All parameters are set on every poll because the login key, table name, prefix and
            ' timestamp may have changed since the last one.
            dbcTimer.GetParameter("@anm_id").ValueObject = DbConnection.LoginKey
            dbcTimer.GetParameter("@tablename").Value = TableName
            dbcTimer.GetParameter("@prefix").Value = TablePrefix
            dbcTimer.GetParameter("@timestamp").ValueObject = m_Timestamp
            dtsTimer.DataSet = dbcTimer.Execute()
            ' The first value of the result is read as a count; only a count above 0 causes a
            ' refresh. Any exception is swallowed, so a failed poll leaves the view unchanged and
            ' the timer keeps running.
            If Not dbcTimer.HasErrors AndAlso CType(dtsTimer.GetValue(0), Integer) > 0 Then Refresh()
        Catch
        End Try
    End Sub
#End Region

#Region "Form Event - Handler"
    ''' <summary>
    ''' Ereignis-Methode über Dialogstil (ShowDialog)
    ''' </summary>
    ''' <param name="charCode">Der aufzurufende Tastencode</param>
    ''' <returns>Erfolgsmeldung</returns>
    ''' <remarks>Alt-Tastenkombinationen werden auf die Buttons der Laufleiste umgeleitet.</remarks>
    Protected Overrides Function ProcessDialogChar(ByVal charCode As Char) As Boolean
        ' Alt plus n, b, l or d runs the same commands as the toolbar, matching the mnemonics of
        ' Neu, Bearbeiten, Löschen and Drucken.
        If ModifierKeys = Keys.Alt Then
            Select Case charCode
                Case "n"c
                    If HasDialog Then CommandButtonClickHandler(Me, New DotNetWidgets.DotNetToolbarItemClickEventArgs(btnInsert))
                    Return True
                Case "b"c
                    If HasDialog Then CommandButtonClickHandler(Me, New DotNetWidgets.DotNetToolbarItemClickEventArgs(btnChange))
                    Return True
                Case "l"c
                    If HasDialog Then CommandButtonClickHandler(Me, New DotNetWidgets.DotNetToolbarItemClickEventArgs(btnDelete))
                    Return True
                Case "d"c
                    CommandButtonClickHandler(Me, New DotNetWidgets.DotNetToolbarItemClickEventArgs(btnPrint))
                    Return True
            End Select
        End If
        Return MyBase.ProcessDialogChar(charCode)
    End Function
    ''' <summary>
    ''' Ereignis-Methode über Dialogstil (ShowDialog)
    ''' </summary>
    ''' <param name="keyData">Der aufzurufende Tastencode</param>
    ''' <returns>Erfolgsmeldung</returns>
    ''' <remarks></remarks>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        Select Case keyData

            ' Enter - Taste verarbeiten
            Case Keys.Enter
                ' In the automatic filter row, Enter applies the filter instead of opening or
                ' selecting a record.
                If GridControl.FilterMode = FilterMode.Automatic AndAlso GridControl.Row = GridEX.filterRowPosition Then
                    GridControl.UpdateData()
                Else
                    If Not Caller Is Nothing Then
                        OnSelect()
                    ElseIf HasDialog Then
                        OnChange()
                    End If
                    ' Returning True marks Enter as processed, so the base key processing does not
                    ' see it.
                    Return True
                End If

            ' Escape is always consumed. It closes the window only in select mode.
            Case Keys.Escape
                If Not Caller Is Nothing Then Me.Close()
                Return True
        End Select

        Return MyBase.ProcessDialogKey(keyData)

    End Function
    Private Sub ContextMenuPopupHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles menContext.Popup
        ' The menu text follows the selected row, so one item both deactivates and activates.
        If IsRowDeactivated = True Then
            menDeactivate.Text = "&Aktivieren"
        Else
            menDeactivate.Text = "&Deaktivieren"
        End If
    End Sub
#End Region

#Region "Element Event - Handler"
    Private Sub CommandButtonClickHandler(ByVal sender As Object, ByVal e As DotNetWidgets.DotNetToolbarItemClickEventArgs) Handles barCommand.ButtonClick
        Try
            ' The command is chosen by the button's ImageIndex, not by the button itself, so
            ' changing an image index in the designer changes which command a button runs. btnHelp
            ' uses 4 and btnPrint uses 5.
            Select Case CType(e.Button, DotNetToolbarButtonItem).ImageIndex
                Case 0 : OnSelect()
                Case 1 : OnInsert()
                Case 2 : OnChange()
                Case 3 : OnDelete()
                Case 4 : OnHelp()
                Case 5 : OnPrint()
            End Select
        Catch ex As InvalidCastException
            Exit Sub
        End Try
    End Sub
    Private Sub ContextMenuChangeHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles menChange.Click
        OnChange()
    End Sub
    Private Sub ContextMenuDeactivateHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles menDeactivate.Click
        OnDeactivate()
    End Sub
    Private Sub ContextMenuDeleteHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles menDelete.Click
        OnDelete()
    End Sub
    Private Sub ContextMenuInsertHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles menInsert.Click
        OnInsert()
    End Sub
    Private Sub ContextMenuPrintHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles menPrint.Click
        OnPrint()
    End Sub
    Private Sub ContextMenuPrintReportHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles menPrintReport.Click
        OnPrintReport()
    End Sub
    Private Sub ContextMenuSelectHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles menSelect.Click
        OnSelect()
    End Sub
    Private Sub GridClickHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_GridControl.Click
        ' A mouse click starts a new search text as well.
        txtSearch.Text = ""
    End Sub
    Private Sub GridRowDoubleClickHandler(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowActionEventArgs) Handles m_GridControl.RowDoubleClick
        OnDoubleClick()
    End Sub
    Private Sub GridFormattingRowHandler(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles m_GridControl.FormattingRow
        OnGridFormattingRow(e)
    End Sub
    Private Sub GridSelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_GridControl.SelectionChanged
        OnGridSelectionChanged(e)
    End Sub
    Private Sub GridKeyDownHandler(ByVal sender As Object, ByVal e As KeyEventArgs) Handles m_GridControl.KeyDown
        ' Typing with Alt or Ctrl, or while in the filter row, does not change the search text.
        If Not (e.Alt Or e.Control Or (GridControl.FilterMode = FilterMode.Automatic AndAlso GridControl.Row = GridEX.filterRowPosition)) Then
            If e.KeyCode >= Keys.A AndAlso e.KeyCode <= Keys.Z Then
                If e.Shift Then
                    ' For Keys.A to Keys.Z the key name is the letter itself, and Shift picks the
                    ' case.
                    LocatorText = LocatorText & e.KeyCode.ToString.ToUpper
                Else
                    LocatorText = LocatorText & e.KeyCode.ToString.ToLower
                End If
            ElseIf e.KeyCode = Keys.Space Then
                LocatorText = LocatorText & " "
            ElseIf e.KeyCode = Keys.Back Then
                If LocatorText > "" Then LocatorText = LocatorText.Substring(0, LocatorText.Length - 1)
            ElseIf e.KeyValue = 222 Then
                LocatorText = LocatorText & CStr(IIf(e.Shift, "Ä", "ä"))
            ElseIf e.KeyValue = 192 Then
                LocatorText = LocatorText & CStr(IIf(e.Shift, "Ö", "ö"))
            ElseIf e.KeyValue = 186 Then
                LocatorText = LocatorText & CStr(IIf(e.Shift, "Ü", "ü"))
            ElseIf e.KeyValue = 219 Then
                LocatorText = LocatorText & "ß"
            Else
                Select Case e.KeyCode
                    ' Navigation keys clear the search text, so the next letter starts a new
                    ' search text.
                    Case Keys.PageUp, Keys.PageDown, Keys.End, Keys.Home, Keys.Up, Keys.Down
                        txtSearch.Text = ""
                End Select
            End If
        End If
    End Sub
    Private Sub LocateTextChangedHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSearch.TextChanged
        ' Locate runs only while the active control is a TextBox on this form.
        If TypeOf Me.ActiveControl Is TextBox AndAlso CType(Me.ActiveControl.FindForm(), Form) Is Me Then Locate(txtSearch.Text)
    End Sub
    Private Sub TimerTickHandler(ByVal sender As Object, ByVal e As EventArgs)
        ' The timer is stopped while OnTimer runs, so a slow query or refresh cannot let further
        ' ticks overlap it. It is always started again afterwards.
        m_Timer.Enabled = False
        OnTimer()
        m_Timer.Enabled = True
    End Sub
#End Region
#End Region
End Class
