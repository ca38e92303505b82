' Edits one report layout in the ActiveReports designer control ardMain; the layout comes from the
' ST_REPORT table or from a file under the reports folder. OnLoad gets the layout text by id, by
' name through dbcLoad, or from disk. It loads that text into the designer through a temporary
' file, adapts the report's data source to the current provider and fills the font, size and class
' combo boxes. Each selection change runs three refresh routines, for the combos, the layout
' toolbar and the property grid, while toolbar clicks map button tags to designer actions. Save
' serializes the layout with XMLLayout and then inserts or updates the row. Closing compares a
' fresh serialization with ReportText to decide whether to offer saving.
Imports System.IO
Imports System.Xml
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports System.Globalization

Imports Priderex.Common
Imports Priderex.Control
Imports DataDynamics
Imports DotNetWidgets

''' <summary>
''' The form keeps the report's metadata in private fields and writes it to the database through
''' dbcInsert and dbcUpdate. The layout itself lives in ardMain and is only turned back into text by
''' XMLLayout when saving or closing.
''' </summary>
Public Class ReportDesigner
	Inherits System.Windows.Forms.Form

	' *****************************************************************************************************************************************************************************************
	' Private variables
	' *****************************************************************************************************************************************************************************************
	Private ExecuteCboClassName As Boolean = True
	''' <summary>
	''' These three flags, together with ExecuteCboClassName, stop the combo change handlers from
	''' pushing values back onto the selection. selChangeReportToolbar sets them to False before it
	''' writes the combos' Text. The handlers then treat the next change event as coming from code:
	''' they only set their flag back to True and apply nothing.
	''' </summary>
	Private ExecuteCboFontName As Boolean = True
	Private ExecuteCboFontSize As Boolean = True
	Private m_ReportBereich As String = ""		 ' Holds the current process type selected by the user
	Private m_ReportDate As DateTime				' Holds the last modified date
	Private m_ReportId As Object = Nothing			 ' Holds the report id
	Private m_ReportName As String = ""			 ' Holds the report name
	Private m_ReportStatus As String = "A" 	   ' Holds the report status
	Private m_ReportText As String = ""			 ' Holds the report xml
	Private m_ReportVersion As Integer = 0		  ' Holds the report version
	''' <summary>
	''' Shared by getActionFromString and kept between calls, so a string that matches no case
	''' returns the action mapped by the previous call.
	''' </summary>
	Private result As DataDynamics.ActiveReports.Design.DesignerAction
	''' <summary>
	''' The working directory from before OnLoad switched into the reports folder; the Closing
	''' handler sets it back.
	''' </summary>
	Private m_SavePath As String = ""

	Public Property ReportBereich() As String
		' *****************************************************************************************************************************************************************************************
		' Read or write the process type property value
		' *****************************************************************************************************************************************************************************************
		Get
			' Written to and read from the REP_BEREICH column and the @bereich parameter of both
			' save commands.
			Return (m_ReportBereich)
		End Get
		Set(ByVal Value As String)
			m_ReportBereich = Value
		End Set
	End Property

	Public Property ReportDate() As DateTime
		' *****************************************************************************************************************************************************************************************
		' Read or write the report date property value
		' *****************************************************************************************************************************************************************************************
		Get
			' Set from REP_DATUM, or from the file's last write time when the layout is read from
			' disk, and handed to the report as the "ReportDate" user data entry.
			Return (m_ReportDate)
		End Get
		Set(ByVal Value As DateTime)
			m_ReportDate = Value
		End Set
	End Property

	Public Property ReportId() As Object
		' *****************************************************************************************************************************************************************************************
		' Read or write the report id property value
		' *****************************************************************************************************************************************************************************************
		Get
			' Nothing means the report has no database row yet. Save then inserts rather than
			' updates, and OnLoad looks the report up by name rather than by id.
			Return (m_ReportId)
		End Get
		Set(ByVal Value As Object)
			m_ReportId = Value
		End Set
	End Property

	Public Property ReportKommentar() As String
		' *****************************************************************************************************************************************************************************************
		' Read or write the report kommentar property value
		' *****************************************************************************************************************************************************************************************
		Get
			' There is no backing field: the value lives in the txtKommentar text box, so Save
			' stores whatever the user has typed there at that moment.
			Return (CType(txtKommentar.Text, String))
		End Get
		Set(ByVal Value As String)
			txtKommentar.Text = Value
		End Set
	End Property

	Public Property ReportName() As String
		' *****************************************************************************************************************************************************************************************
		' Read or write the report name property value
		' *****************************************************************************************************************************************************************************************
		Get
			Return (m_ReportName)
		End Get
		Set(ByVal Value As String)
			m_ReportName = Value
			' Setting the name replaces the whole window caption. Any status suffix added earlier
			' is lost, so ReportName has to be set before ReportStatus.
			Me.Text = m_ReportName & " - Designer"
		End Set
	End Property

	Public Property ReportStatus() As String
		' *****************************************************************************************************************************************************************************************
		' Read or write the report status property value
		' *****************************************************************************************************************************************************************************************
		Get
			Return (m_ReportStatus)
		End Get
		Set(ByVal Value As String)
			m_ReportStatus = Value
			' Only "D" and "I" add a suffix to the caption; "A" and any other value leave it
			' unchanged. The suffix is appended each time the property is set.
			Select Case m_ReportStatus
				Case "D"
					Me.Text = Me.Text & " (gelöscht)"
				Case "I"
					Me.Text = Me.Text & " (inaktiv)"
			End Select
		End Set
	End Property

	Public Property ReportText() As String
		' *****************************************************************************************************************************************************************************************
		' Read or write the report xml property value
		' *****************************************************************************************************************************************************************************************
		Get
			' Holds the layout text as it was loaded or last saved. The Closing handler compares
			' it with the live layout to detect unsaved edits.
			Return (m_ReportText)
		End Get
		Set(ByVal Value As String)
			m_ReportText = Value
		End Set
	End Property

	Public Property ReportVersion() As Integer
		' *****************************************************************************************************************************************************************************************
		' Read or write the report version property value
		' *****************************************************************************************************************************************************************************************
		Get
			Return (m_ReportVersion)
		End Get
		Set(ByVal Value As Integer)
			m_ReportVersion = Value
		End Set
	End Property

	''' <summary>
	''' Turns the designer's current layout into text first, so the same string is written to the
	''' database and then kept as ReportText. Every path returns True, so the Save button always
	''' goes on to close the form.
	''' </summary>
	Private Function Save() As Boolean
		' *****************************************************************************************************************************************************************************************
		' Save the report
		' *****************************************************************************************************************************************************************************************
		Dim rep_text As String = Me.XMLLayout(ardMain.Report)

		' First of all we check, if a report name was given
		If ReportName > "" Then
			' With a known id the existing row is updated through dbcUpdate. Without one a new row
			' is inserted. Both commands also get the user name and login time from DbConnection.
			If Not ReportId Is Nothing Then
				dbcUpdate.GetParameter("@ben_kurz").Value = DbConnection.UserName
				dbcUpdate.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
				dbcUpdate.GetParameter("@id").ValueObject = ReportId
				dbcUpdate.GetParameter("@name").Value = ReportName
				dbcUpdate.GetParameter("@text").Value = rep_text
				dbcUpdate.GetParameter("@kommentar").Value = ReportKommentar
				dbcUpdate.GetParameter("@bereich").Value = ReportBereich
				dbcUpdate.Execute()
			Else
				dbcInsert.GetParameter("@ben_kurz").Value = DbConnection.UserName
				dbcInsert.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
				dbcInsert.GetParameter("@name").Value = ReportName
				dbcInsert.GetParameter("@text").Value = rep_text
				dbcInsert.GetParameter("@kommentar").Value = ReportKommentar
				dbcInsert.GetParameter("@bereich").Value = ReportBereich
				dbcInsert.Execute()
				' The procedure returns the new id negated; later saves update that row.
				If Not dbcInsert.HasErrors Then ReportId = -dbcInsert.RetValue
			End If
			' ReportText is refreshed only when a non-empty name let the save run. After that, the
			' Closing handler finds no difference unless the layout is edited again.
			ReportText = rep_text
		End If

		Save = True
	End Function

	''' <summary>
	''' The action string comes from a tlbReport button's Tag. The designer reports whether the
	''' action is currently possible (Enabled) and whether it is switched on (Pushed), for example
	''' Bold on a bold text box.
	''' </summary>
	Private Sub setStatus(ByVal action As String, ByVal toolButton As ToolBarButton)
		' *****************************************************************************************************************************************************************************************
		' Disable a button and set its state
		' *****************************************************************************************************************************************************************************************
		Dim _action As DataDynamics.ActiveReports.Design.DesignerAction = getActionFromString(action)

		toolButton.Enabled = ardMain.QueryActionEnabled(_action)
		toolButton.Pushed = ardMain.QueryActionChecked(_action)
	End Sub

	Private Sub setFont()
		' *****************************************************************************************************************************************************************************************
		' Set font for report an layout elements
		' *****************************************************************************************************************************************************************************************
		Dim iCount As Integer
		Dim controlType As String

		' Only TextBox, Label and CheckBox controls receive the font; sections and other selected
		' objects are skipped. The full type names begin with the namespace, so a match is always
		' at an index greater than zero.
		For iCount = 0 To ardMain.Selection.Count - 1
			controlType = Convert.ToString(ardMain.Selection(iCount).GetType(), CultureInfo.CurrentCulture)
			If controlType.IndexOf("TextBox") > 0 Or controlType.IndexOf("CheckBox") > 0 Or controlType.IndexOf("Label") > 0 Then
				'Control is a Textbox
				Select Case controlType
					Case "DataDynamics.ActiveReports.TextBox"
						' A size typed or chosen in cmbFontSize wins. When the box is empty, each
						' control keeps its own size: the size is turned into text and parsed
						' back, and only the family changes. Single.Parse accepts the leading
						' space of entries such as " 8".
						If cmbFontSize.Text.Length Then
							CType(ardMain.Selection(iCount), DataDynamics.ActiveReports.TextBox).Font = New Font(cmbFonts.Text, Single.Parse(cmbFontSize.Text, CultureInfo.CurrentCulture))
						Else
							CType(ardMain.Selection(iCount), DataDynamics.ActiveReports.TextBox).Font = New Font(cmbFonts.Text, Single.Parse(CType(ardMain.Selection(iCount), DataDynamics.ActiveReports.TextBox).Font.Size.ToString(CultureInfo.CurrentCulture), CultureInfo.CurrentCulture))
						End If
					Case "DataDynamics.ActiveReports.Label"
						If cmbFontSize.Text.Length Then
							CType(ardMain.Selection(iCount), DataDynamics.ActiveReports.Label).Font = New Font(cmbFonts.Text, Single.Parse(cmbFontSize.Text, CultureInfo.CurrentCulture))
						Else
							CType(ardMain.Selection(iCount), DataDynamics.ActiveReports.Label).Font = New Font(cmbFonts.Text, Single.Parse(CType(ardMain.Selection(iCount), DataDynamics.ActiveReports.Label).Font.Size.ToString(CultureInfo.CurrentCulture), CultureInfo.CurrentCulture))
						End If
					Case "DataDynamics.ActiveReports.CheckBox"
						If cmbFontSize.Text.Length Then
							CType(ardMain.Selection(iCount), DataDynamics.ActiveReports.CheckBox).Font = New Font(cmbFonts.Text, Single.Parse(cmbFontSize.Text, CultureInfo.CurrentCulture))
						Else
							CType(ardMain.Selection(iCount), DataDynamics.ActiveReports.CheckBox).Font = New Font(cmbFonts.Text, Single.Parse(CType(ardMain.Selection(iCount), DataDynamics.ActiveReports.CheckBox).Font.Size.ToString(CultureInfo.CurrentCulture), CultureInfo.CurrentCulture))
						End If
				End Select
			End If
		Next
	End Sub

	''' <summary>
	''' Assigns the style name shown in cmbClassName to every selected TextBox, Label and CheckBox.
	''' The names offered in the list come from the report's style sheet through fillClassName.
	''' </summary>
	Private Sub setClassName()
		' *****************************************************************************************************************************************************************************************
		' Set the classname
		' *****************************************************************************************************************************************************************************************
		Dim iCount As Integer
		Dim controlType As String

		For iCount = 0 To ardMain.Selection.Count - 1
			controlType = ardMain.Selection(iCount).GetType().ToString
			If controlType.IndexOf("TextBox") > 0 Or controlType.IndexOf("CheckBox") > 0 Or controlType.IndexOf("Label") > 0 Then
				'Control is a Textbox
				Select Case controlType
					Case "DataDynamics.ActiveReports.TextBox"
						CType(ardMain.Selection(iCount), DataDynamics.ActiveReports.TextBox).ClassName = cmbClassName.Text
					Case "DataDynamics.ActiveReports.Label"
						CType(ardMain.Selection(iCount), DataDynamics.ActiveReports.Label).ClassName = cmbClassName.Text
					Case "DataDynamics.ActiveReports.CheckBox"
						CType(ardMain.Selection(iCount), DataDynamics.ActiveReports.CheckBox).ClassName = cmbClassName.Text
				End Select
			End If
		Next
	End Sub

	''' <summary>
	''' Maps the Tag text of a tlbReport button to a designer command. A tag not listed here does
	''' nothing. The names match those in getActionFromString, so the enabled state that setStatus
	''' shows agrees with what a click runs.
	''' </summary>
	Private Sub executeReportAction(ByVal action As String)
		' *****************************************************************************************************************************************************************************************
		' Execute document action
		' *****************************************************************************************************************************************************************************************
		Select Case action
			Case "Bold"
				ardMain.ExecuteAction(DataDynamics.ActiveReports.Design.DesignerAction.Bold)
			Case "Italic"
				ardMain.ExecuteAction(DataDynamics.ActiveReports.Design.DesignerAction.Italic)
			Case "Underline"
				ardMain.ExecuteAction(DataDynamics.ActiveReports.Design.DesignerAction.Underline)
			Case "Bullets"
				ardMain.ExecuteAction(DataDynamics.ActiveReports.Design.DesignerAction.Bullets)
			Case "IncreaseIndent"
				ardMain.ExecuteAction(DataDynamics.ActiveReports.Design.DesignerAction.IncreaseIndent)
			Case "DecreaseIndent"
				ardMain.ExecuteAction(DataDynamics.ActiveReports.Design.DesignerAction.DecreaseIndent)
			Case "EditScript"
				ardMain.ExecuteAction(DataDynamics.ActiveReports.Design.DesignerAction.EditScript)
			Case "ReorderGroups"
				ardMain.ExecuteAction(DataDynamics.ActiveReports.Design.DesignerAction.ReorderGroups)
			Case "ViewGrid"
				ardMain.ExecuteAction(DataDynamics.ActiveReports.Design.DesignerAction.ViewGrid)
			Case "AlignLeft"
				ardMain.ExecuteAction(DataDynamics.ActiveReports.Design.DesignerAction.AlignLeft)
			Case "Center"
				ardMain.ExecuteAction(DataDynamics.ActiveReports.Design.DesignerAction.Center)
			Case "AlignRight"
				ardMain.ExecuteAction(DataDynamics.ActiveReports.Design.DesignerAction.AlignRight)
			Case "Justify"
				ardMain.ExecuteAction(DataDynamics.ActiveReports.Design.DesignerAction.Justify)
		End Select
	End Sub

	''' <summary>
	''' Maps the Tag text of a tlbLayout button to an arrange or size command on the current
	''' selection. A tag not listed here is ignored.
	''' </summary>
	Private Sub executeLayoutAction(ByVal actionTool As String)
		' *****************************************************************************************************************************************************************************************
		' Execute layout action
		' *****************************************************************************************************************************************************************************************
		Select Case actionTool
			Case "BringToFront"
				ardMain.ExecuteAction(DataDynamics.ActiveReports.Design.DesignerAction.BringToFront)
			Case "SendToBack"
				ardMain.ExecuteAction(DataDynamics.ActiveReports.Design.DesignerAction.SendToBack)
			Case "MakeSameHeight"
				ardMain.ExecuteAction(DataDynamics.ActiveReports.Design.DesignerAction.MakeSameHeight)
			Case "MakeSameWidth"
				ardMain.ExecuteAction(DataDynamics.ActiveReports.Design.DesignerAction.MakeSameWidth)
			Case "MakeSameSize"
				ardMain.ExecuteAction(DataDynamics.ActiveReports.Design.DesignerAction.MakeSameSize)
			Case "AlignTops"
				ardMain.ExecuteAction(DataDynamics.ActiveReports.Design.DesignerAction.AlignTops)
			Case "AlignBottoms"
				ardMain.ExecuteAction(DataDynamics.ActiveReports.Design.DesignerAction.AlignBottoms)
			Case "AlignLefts"
				ardMain.ExecuteAction(DataDynamics.ActiveReports.Design.DesignerAction.AlignLefts)
			Case "AlignRights"
				ardMain.ExecuteAction(DataDynamics.ActiveReports.Design.DesignerAction.AlignRights)
			Case "AlignMiddles"
				ardMain.ExecuteAction(DataDynamics.ActiveReports.Design.DesignerAction.AlignMiddles)
			Case "AlignCenters"
				ardMain.ExecuteAction(DataDynamics.ActiveReports.Design.DesignerAction.AlignCenters)
			Case "SizeToGrid"
				ardMain.ExecuteAction(DataDynamics.ActiveReports.Design.DesignerAction.SizeToGrid)
			Case "MakeHorizSpaceEqual"
				ardMain.ExecuteAction(DataDynamics.ActiveReports.Design.DesignerAction.MakeHorizSpaceEqual)
			Case "IncreaseHorizSpace"
				ardMain.ExecuteAction(DataDynamics.ActiveReports.Design.DesignerAction.IncreaseHorizSpace)
			Case "DecreaseHorizSpace"
				ardMain.ExecuteAction(DataDynamics.ActiveReports.Design.DesignerAction.DecreaseHorizSpace)
			Case "MakeVertSpaceEqual"
				ardMain.ExecuteAction(DataDynamics.ActiveReports.Design.DesignerAction.MakeVertSpaceEqual)
			Case "IncreaseVertSpace"
				ardMain.ExecuteAction(DataDynamics.ActiveReports.Design.DesignerAction.IncreaseVertSpace)
			Case "DecreaseVertSpace"
				ardMain.ExecuteAction(DataDynamics.ActiveReports.Design.DesignerAction.DecreaseVertSpace)
			Case "CenterHoriz"
				ardMain.ExecuteAction(DataDynamics.ActiveReports.Design.DesignerAction.CenterHoriz)
			Case "CenterVert"
				ardMain.ExecuteAction(DataDynamics.ActiveReports.Design.DesignerAction.CenterVert)
			Case "RemoveHorizSpace"
				ardMain.ExecuteAction(DataDynamics.ActiveReports.Design.DesignerAction.RemoveHorizSpace)
			Case "RemoveVertSpace"
				ardMain.ExecuteAction(DataDynamics.ActiveReports.Design.DesignerAction.RemoveVertSpace)
		End Select
	End Sub

	''' <summary>
	''' Picks the layout toolbar mode from the number of selected objects, for example two selected
	''' text boxes give TwoControls.
	''' </summary>
	Private Sub selChangeLayoutToolbar()
		' *****************************************************************************************************************************************************************************************
		' Enable or disable the layout buttons based on the number of selected Layout elements
		' *****************************************************************************************************************************************************************************************
		Select Case ardMain.Selection.Count
			Case 0
				setModes(ToolbarMode.NoControls)
			Case 1
				' When the single selected object is a section, or derives directly from
				' System.Object, the buttons keep the state they had before.
				If ardMain.Selection(0).GetType().BaseType.ToString = "DataDynamics.ActiveReports.Section" OrElse ardMain.Selection(0).GetType().BaseType.ToString = "System.Object" Then
					' Do nothing
				Else
					setModes(ToolbarMode.SingleControl)
				End If
			Case 2
				setModes(ToolbarMode.TwoControls)
			Case Is > 2
				setModes(ToolbarMode.MultiControls)
		End Select
	End Sub

	Private Sub selChangePropGrid()
		' *****************************************************************************************************************************************************************************************
		' Update the property grid with the selected report objects
		' *****************************************************************************************************************************************************************************************
		Dim iCount As Integer
		' With an empty selection the upper bound is -1, which gives an empty array, so the
		' property grid shows nothing.
		Dim objNew(ardMain.Selection.Count - 1) As Object

		For iCount = 0 To ardMain.Selection.Count - 1
			objNew.SetValue(ardMain.Selection(iCount), iCount)
		Next
		' Assigning an array lets the grid show the properties the selected objects have in
		' common, for editing all of them at once.
		pgMain.SelectedObjects = objNew
	End Sub

	Private Sub fillFonts()
		' *****************************************************************************************************************************************************************************************
		' Fill the font list
		' *****************************************************************************************************************************************************************************************
		cmbFonts.Items.Clear()

		' Lists the families installed on this machine; a font stored in a layout but not
		' installed here does not appear in the list.
		Dim fontsAvailable As Drawing.Text.InstalledFontCollection = New Drawing.Text.InstalledFontCollection
		Dim iCount As Integer

		For iCount = 0 To fontsAvailable.Families.Length - 1
			cmbFonts.Items.Add(fontsAvailable.Families(iCount).Name)
		Next
	End Sub

	Private Sub fillFontSizes()
		' *****************************************************************************************************************************************************************************************
		' Fill the font size list
		' *****************************************************************************************************************************************************************************************
		cmbFontSize.Items.Clear()

		' The leading space on the one-digit sizes makes them line up with the two-digit ones.
		' Single.Parse ignores that space when the size is applied.
		cmbFontSize.Items.Add(" 8")
		cmbFontSize.Items.Add(" 9")
		cmbFontSize.Items.Add("10")
		cmbFontSize.Items.Add("11")
		cmbFontSize.Items.Add("12")
		cmbFontSize.Items.Add("14")
		cmbFontSize.Items.Add("16")
		cmbFontSize.Items.Add("18")
		cmbFontSize.Items.Add("20")
		cmbFontSize.Items.Add("22")
		cmbFontSize.Items.Add("24")
		cmbFontSize.Items.Add("26")
		cmbFontSize.Items.Add("28")
		cmbFontSize.Items.Add("36")
		cmbFontSize.Items.Add("48")
		cmbFontSize.Items.Add("72")
	End Sub

	Private Sub fillClassName()
		' *****************************************************************************************************************************************************************************************
		' Fill the classname list with the styles defined in the report
		' *****************************************************************************************************************************************************************************************
		Dim iCount As Integer

		' Must run after the layout is loaded, because the names are read from the loaded report's
		' style sheet; OnLoad calls it after LoadReport.
		cmbClassName.Items.Clear()
		For iCount = 0 To ardMain.Report.StyleSheet.Count - 1
			cmbClassName.Items.Add(ardMain.Report.StyleSheet(iCount).Name)
		Next
	End Sub

	''' <summary>
	''' Collects the distinct font names, sizes and class names of the selected text-like controls
	''' and shows them in the three combos. The flags are lowered first, so that writing the combos'
	''' Text is not applied back to the selection.
	''' </summary>
	Private Sub selChangeReportToolbar()
		' *****************************************************************************************************************************************************************************************
		' Set the available fonts based on the document choice
		' *****************************************************************************************************************************************************************************************
		Dim arrayFonts As New ArrayList
		Dim arrayFontSize As New ArrayList
		Dim arrayClassNames As New ArrayList
		Dim iCount As Integer
		Dim controlType As String
		Dim fontName As String = Nothing
		Dim fontSize As String = Nothing
		Dim className As String = Nothing
		Dim numControls As Integer

		numControls = ardMain.Selection.Count

		' The combos are updated inside the loop, once per selected object, so the last pass
		' decides what they show. With nothing selected the loop does not run, and the combos keep
		' their previous text and enabled state.
		For iCount = 0 To numControls - 1
			controlType = Convert.ToString(ardMain.Selection(iCount).GetType(), CultureInfo.CurrentCulture)
			If controlType.IndexOf("TextBox") > 0 Or controlType.IndexOf("CheckBox") > 0 Or controlType.IndexOf("Label") > 0 Then
				' Control is a Textbox
				Select Case controlType
					Case "DataDynamics.ActiveReports.TextBox"
						ExecuteCboClassName = False
						ExecuteCboFontName = False
						ExecuteCboFontSize = False
						fontName = CType(ardMain.Selection(iCount), DataDynamics.ActiveReports.TextBox).Font.Name.ToString(CultureInfo.CurrentCulture)
						' The size is stored as text in the current culture, for example 8.25
						' becomes "8,25" under a German culture. This matches the culture setFont
						' uses when it parses the size back.
						fontSize = CType(ardMain.Selection(iCount), DataDynamics.ActiveReports.TextBox).Font.Size.ToString(CultureInfo.CurrentCulture)
						className = CType(ardMain.Selection(iCount), DataDynamics.ActiveReports.TextBox).ClassName.ToString(CultureInfo.CurrentCulture)
						If arrayFonts.Contains(fontName) = False Then
							arrayFonts.Add(fontName)
						End If
						If arrayFontSize.Contains(fontSize) = False Then
							arrayFontSize.Add(fontSize)
						End If
						If arrayClassNames.Contains(className) = False Then
							arrayClassNames.Add(className)
						End If
					Case "DataDynamics.ActiveReports.Label"
						ExecuteCboClassName = False
						ExecuteCboFontName = False
						ExecuteCboFontSize = False
						fontName = CType(ardMain.Selection(iCount), DataDynamics.ActiveReports.Label).Font.Name.ToString(CultureInfo.CurrentCulture)
						fontSize = CType(ardMain.Selection(iCount), DataDynamics.ActiveReports.Label).Font.Size.ToString(CultureInfo.CurrentCulture)
						className = CType(ardMain.Selection(iCount), DataDynamics.ActiveReports.Label).ClassName.ToString(CultureInfo.CurrentCulture)
						If arrayFonts.Contains(fontName) = False Then
							arrayFonts.Add(fontName)
						End If
						If arrayFontSize.Contains(fontSize) = False Then
							arrayFontSize.Add(fontSize)
						End If
						If arrayClassNames.Contains(className) = False Then
							arrayClassNames.Add(className)
						End If
					Case "DataDynamics.ActiveReports.CheckBox"
						ExecuteCboClassName = False
						ExecuteCboFontName = False
						ExecuteCboFontSize = False
						fontName = CType(ardMain.Selection(iCount), DataDynamics.ActiveReports.CheckBox).Font.Name.ToString(CultureInfo.CurrentCulture)
						fontSize = CType(ardMain.Selection(iCount), DataDynamics.ActiveReports.CheckBox).Font.Size.ToString(CultureInfo.CurrentCulture)
						className = CType(ardMain.Selection(iCount), DataDynamics.ActiveReports.CheckBox).ClassName.ToString(CultureInfo.CurrentCulture)
						If arrayFonts.Contains(fontName) = False Then
							arrayFonts.Add(fontName)
						End If
						If arrayFontSize.Contains(fontSize) = False Then
							arrayFontSize.Add(fontSize)
						End If
						If arrayClassNames.Contains(className) = False Then
							arrayClassNames.Add(className)
						End If
				End Select
			End If

			' All three blocks test arrayFonts.Count and the selection count. So once more than
			' one object is selected and at least one text-like control has been seen, every combo
			' is blanked and enabled. With one TextBox in Arial 10, the combos show "Arial" and
			' "10" instead.
			If arrayFonts.Count >= 1 AndAlso numControls > 1 Then
				cmbFonts.Text = ""
				cmbFonts.Enabled = True
			ElseIf arrayFonts.Count = 0 Then
				cmbFonts.Text = ""
				cmbFonts.Enabled = False
			ElseIf arrayFonts.Count = 1 Then
				cmbFonts.Text = arrayFonts(0).ToString()
				cmbFonts.Enabled = True
			End If

			If arrayFonts.Count >= 1 AndAlso numControls > 1 Then
				cmbFontSize.Text = ""
				cmbFontSize.Enabled = True
			ElseIf arrayFontSize.Count = 0 Then
				cmbFontSize.Text = ""
				cmbFontSize.Enabled = False
			ElseIf arrayFontSize.Count = 1 Then
				cmbFontSize.Text = arrayFontSize(0).ToString()
				cmbFontSize.Enabled = True
			End If

			If arrayFonts.Count >= 1 AndAlso numControls > 1 Then
				cmbClassName.Text = ""
				cmbClassName.Enabled = True
			ElseIf arrayClassNames.Count = 0 Then
				cmbClassName.Text = ""
				cmbClassName.Enabled = False
			ElseIf arrayClassNames.Count = 1 Then
				cmbClassName.Text = arrayClassNames(0).ToString()
				cmbClassName.Enabled = True
			End If
		Next
		' A box whose text did not change raises no event, so every flag is re-armed here.
		ExecuteCboClassName = True
		ExecuteCboFontName = True
		ExecuteCboFontSize = True
	End Sub

	''' <summary>
	''' Used by setStatus to turn a tlbReport button's Tag into the action whose state the designer
	''' is asked about. The name list is the same as in executeReportAction.
	''' </summary>
	Private Function getActionFromString(ByVal action As String) As DataDynamics.ActiveReports.Design.DesignerAction
		' *****************************************************************************************************************************************************************************************
		' Retrieve the designer action that matches the supplied action string
		' *****************************************************************************************************************************************************************************************
		Select Case action
			Case "Bold"
				result = DataDynamics.ActiveReports.Design.DesignerAction.Bold
			Case "Italic"
				result = DataDynamics.ActiveReports.Design.DesignerAction.Italic
			Case "Underline"
				result = DataDynamics.ActiveReports.Design.DesignerAction.Underline
			Case "Bullets"
				result = DataDynamics.ActiveReports.Design.DesignerAction.Bullets
			Case "IncreaseIndent"
				result = DataDynamics.ActiveReports.Design.DesignerAction.IncreaseIndent
			Case "DecreaseIndent"
				result = DataDynamics.ActiveReports.Design.DesignerAction.DecreaseIndent
			Case "EditScript"
				result = DataDynamics.ActiveReports.Design.DesignerAction.EditScript
			Case "ReorderGroups"
				result = DataDynamics.ActiveReports.Design.DesignerAction.ReorderGroups
			Case "ViewGrid"
				result = DataDynamics.ActiveReports.Design.DesignerAction.ViewGrid
			Case "AlignLeft"
				result = DataDynamics.ActiveReports.Design.DesignerAction.AlignLeft
			Case "Center"
				result = DataDynamics.ActiveReports.Design.DesignerAction.Center
			Case "AlignRight"
				result = DataDynamics.ActiveReports.Design.DesignerAction.AlignRight
			Case "Justify"
				result = DataDynamics.ActiveReports.Design.DesignerAction.Justify
		End Select

		getActionFromString = result
	End Function

	''' <summary>
	''' Selects which layout buttons setModes enables. The mode follows from the selection count in
	''' selChangeLayoutToolbar: none, one, two, or more than two.
	''' </summary>
	Protected Enum ToolbarMode
		SingleControl
		TwoControls
		MultiControls
		NoControls
	End Enum

	''' <summary>
	''' Sets all 23 layout buttons in one pass, with layout suspended so the toolbar is redrawn
	''' once.
	''' </summary>
	Private Sub setModes(ByVal tbModes As ToolbarMode)
		' *****************************************************************************************************************************************************************************************
		' Enable or disable Layout toolbar buttons
		' *****************************************************************************************************************************************************************************************
		Me.SuspendLayout()

		Select Case tbModes
			' Three or more controls: every button is enabled, including the equal-spacing
			' commands, which need at least three controls to spread out.
			Case ToolbarMode.MultiControls
				' Set most buttons to be enabled
				tbbAlignBottoms.Enabled = True
				tbbAlignCenters.Enabled = True
				tbbAlignLefts.Enabled = True
				tbbAlignMiddles.Enabled = True
				tbbAlignRights.Enabled = True
				tbbAlignToGrid.Enabled = True
				tbbAlignTops.Enabled = True
				tbbBringToFront.Enabled = True
				tbbCenterHoriz.Enabled = True
				tbbCenterVert.Enabled = True
				tbbDecreaseHorizSpace.Enabled = True
				tbbDecreaseVertSpace.Enabled = True
				tbbIncreaseHorizSpace.Enabled = True
				tbbIncreaseVertSpace.Enabled = True
				tbbMakeHorizSpaceEqual.Enabled = True
				tbbMakeSameHeight.Enabled = True
				tbbMakeSameSize.Enabled = True
				tbbMakeSameWidth.Enabled = True
				tbbMakeVertSpaceEqual.Enabled = True
				tbbRemoveHorizSpace.Enabled = True
				tbbRemoveVertSpace.Enabled = True
				tbbSendToBack.Enabled = True
				tbbSizeToGrid.Enabled = True
			' Two controls: everything except the six increase, decrease and make-equal spacing
			' buttons is enabled.
			Case ToolbarMode.TwoControls
				' Set most buttons to be enabled
				tbbAlignBottoms.Enabled = True
				tbbAlignCenters.Enabled = True
				tbbAlignLefts.Enabled = True
				tbbAlignMiddles.Enabled = True
				tbbAlignRights.Enabled = True
				tbbAlignToGrid.Enabled = True
				tbbAlignTops.Enabled = True
				tbbBringToFront.Enabled = True
				tbbCenterHoriz.Enabled = True
				tbbCenterVert.Enabled = True
				tbbDecreaseHorizSpace.Enabled = False
				tbbDecreaseVertSpace.Enabled = False
				tbbIncreaseHorizSpace.Enabled = False
				tbbIncreaseVertSpace.Enabled = False
				tbbMakeHorizSpaceEqual.Enabled = False
				tbbMakeSameHeight.Enabled = True
				tbbMakeSameSize.Enabled = True
				tbbMakeSameWidth.Enabled = True
				tbbMakeVertSpaceEqual.Enabled = False
				tbbRemoveHorizSpace.Enabled = True
				tbbRemoveVertSpace.Enabled = True
				tbbSendToBack.Enabled = True
				tbbSizeToGrid.Enabled = True
			' One control: only grid fitting, centring and z-order commands stay enabled;
			' alignment and same-size commands need a second control as reference.
			Case ToolbarMode.SingleControl
				' Set most buttons to be enabled
				tbbAlignBottoms.Enabled = False
				tbbAlignCenters.Enabled = False
				tbbAlignLefts.Enabled = False
				tbbAlignMiddles.Enabled = False
				tbbAlignRights.Enabled = False
				tbbAlignToGrid.Enabled = True
				tbbAlignTops.Enabled = False
				tbbBringToFront.Enabled = True
				tbbCenterHoriz.Enabled = True
				tbbCenterVert.Enabled = True
				tbbDecreaseHorizSpace.Enabled = False
				tbbDecreaseVertSpace.Enabled = False
				tbbIncreaseHorizSpace.Enabled = False
				tbbIncreaseVertSpace.Enabled = False
				tbbMakeHorizSpaceEqual.Enabled = False
				tbbMakeSameHeight.Enabled = False
				tbbMakeSameSize.Enabled = False
				tbbMakeSameWidth.Enabled = False
				tbbMakeVertSpaceEqual.Enabled = False
				tbbRemoveHorizSpace.Enabled = False
				tbbRemoveVertSpace.Enabled = False
				tbbSendToBack.Enabled = True
				tbbSizeToGrid.Enabled = True
			Case ToolbarMode.NoControls
				' Set all buttons to be disabled
				tbbAlignBottoms.Enabled = False
				tbbAlignCenters.Enabled = False
				tbbAlignLefts.Enabled = False
				tbbAlignMiddles.Enabled = False
				tbbAlignRights.Enabled = False
				tbbAlignToGrid.Enabled = False
				tbbAlignTops.Enabled = False
				tbbBringToFront.Enabled = False
				tbbCenterHoriz.Enabled = False
				tbbCenterVert.Enabled = False
				tbbDecreaseHorizSpace.Enabled = False
				tbbDecreaseVertSpace.Enabled = False
				tbbIncreaseHorizSpace.Enabled = False
				tbbIncreaseVertSpace.Enabled = False
				tbbMakeHorizSpaceEqual.Enabled = False
				tbbMakeSameHeight.Enabled = False
				tbbMakeSameSize.Enabled = False
				tbbMakeSameWidth.Enabled = False
				tbbMakeVertSpaceEqual.Enabled = False
				tbbRemoveHorizSpace.Enabled = False
				tbbRemoveVertSpace.Enabled = False
				tbbSendToBack.Enabled = False
				tbbSizeToGrid.Enabled = False
		End Select

		Me.ResumeLayout()
	End Sub

	''' <summary>
	''' Runs once when the form is shown. The report metadata (id or name, or a preset ReportText)
	''' must be set before then, because everything below relies on it.
	''' </summary>
	Protected Overrides Sub OnLoad(ByVal e As EventArgs)
		Dim fn As String
		Dim rep As ActiveReports.ActiveReport
		Dim ds As Object
		Dim ui As System.Collections.Hashtable
		Dim pv As String
		Dim iPos As Integer

		MyBase.OnLoad(e)

		' *****************************************************************************************************************************************************************************************
		' Initialize report parameters
		' *****************************************************************************************************************************************************************************************
		m_SavePath = Directory.GetCurrentDirectory()
		' Makes file names relative to the reports folder under the application's start folder.
		' Both the disk fallback below and designer file operations resolve against it until
		' Closing sets the old directory back.
		Directory.SetCurrentDirectory(Application.StartupPath & "\reports")

		' Lade Report
		If ReportText <= "" Then
			Dim dbdAdapter As DbDataSet = New DbDataSet()

			If Not ReportId Is Nothing Then
				' With an id, the row is read directly. The name is set before the status, so the
				' status suffix survives in the window caption.
				If DbCommand.Fill(dbdAdapter.DataSet, "select * from ST_REPORT where REP_ID = " & DataConvert.Write(ReportId), True) Then
					ReportName = dbdAdapter.GetString("REP_NAME")
					ReportVersion = dbdAdapter.GetInteger("REP_VERSION")
					ReportDate = dbdAdapter.GetDateTime("REP_DATUM")
					ReportStatus = dbdAdapter.GetString("REP_STATUS")
					ReportText = dbdAdapter.GetString("REP_TEXT")
					ReportKommentar = dbdAdapter.GetString("REP_KOMMENTAR")
					ReportBereich = dbdAdapter.GetString("REP_BEREICH")
				End If
			Else
				dbcLoad.GetParameter("@ben_kurz").Value = DbConnection.UserName
				dbcLoad.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
				dbcLoad.GetParameter("@name").Value = ReportName
				dbcLoad.Fill(dbdAdapter.DataSet)
				' Without an id, the lookup by name through dbcLoad is accepted only when it
				' returns exactly one row. No match or several matches leave the fields empty and
				' fall through to the file.
				If dbcLoad.HasErrors = False AndAlso dbdAdapter.Rows.Count = 1 Then
					' Set the field mappings
					ReportId = dbdAdapter.GetValue("REP_ID")
					ReportVersion = dbdAdapter.GetInteger("REP_VERSION")
					ReportDate = dbdAdapter.GetDateTime("REP_DATUM")
					ReportStatus = dbdAdapter.GetString("REP_STATUS")
					ReportText = dbdAdapter.GetString("REP_TEXT")
					ReportKommentar = dbdAdapter.GetString("REP_KOMMENTAR")
					ReportBereich = dbdAdapter.GetString("REP_BEREICH")
				End If
			End If

			' Still empty after the database lookup: ReportName is treated as a file name in the
			' reports folder, and its last write time becomes the report date.
			If ReportText <= "" Then
				ReportDate = File.GetLastWriteTime(ReportName)
				Dim sr As StreamReader = New StreamReader(ReportName)
				ReportText = sr.ReadToEnd()
				sr.Close()
			End If
		End If

		' The designer loads layouts from a file, so the text is written to a temporary UTF-8
		' file, loaded, and the file deleted right after.
		fn = System.IO.Path.GetTempFileName()
		Dim sw As StreamWriter = New StreamWriter(fn, False, System.Text.Encoding.UTF8)
		sw.Write(ReportText)
		sw.Close()

		ardMain.LoadReport(fn)
		File.Delete(fn)

		rep = ardMain.Report
		' Set DataProvider
		ds = Nothing
		' Keeps the report's SQL but makes the data source type match the connection provider. A
		' SqlDB source under OleDb is rebuilt as an OleDB source with the same SQL, and any other
		' source under SqlClient is rebuilt as a SqlDB source.
		If Not rep.DataSource Is Nothing Then
			If TypeOf rep.DataSource Is ActiveReports.DataSources.SqlDBDataSource Then
				If DbConnection.Provider = DataProvider.OleDb Then
					ds = New ActiveReports.DataSources.OleDBDataSource
					CType(ds, ActiveReports.DataSources.OleDBDataSource).SQL = CType(rep.DataSource, ActiveReports.DataSources.SqlDBDataSource).SQL
				Else
					ds = CType(rep.DataSource, Object)
				End If
			Else
				If DbConnection.Provider = DataProvider.SqlClient Then
					ds = New ActiveReports.DataSources.SqlDBDataSource
					CType(ds, ActiveReports.DataSources.SqlDBDataSource).SQL = CType(rep.DataSource, ActiveReports.DataSources.OleDBDataSource).SQL
				Else
					ds = CType(rep.DataSource, Object)
				End If
			End If
		Else
			' A layout without a data source gets an empty one of the provider's type, so the
			' connection string below has an object to go to.
			Select Case DbConnection.Provider
				Case DataProvider.SqlClient
					ds = New ActiveReports.DataSources.SqlDBDataSource
				Case DataProvider.OleDb
					ds = New ActiveReports.DataSources.OleDBDataSource
			End Select
		End If
		' Set ConnectionString
		' The password is not put into the designer's report, so the saved layout does not hold
		' it. ReportViewer adds it when it runs the report, the preview included.
		Select Case DbConnection.Provider
			Case DataProvider.OleDb
				CType(ds, ActiveReports.DataSources.OleDBDataSource).ConnectionString = DbCommand.DefaultConnection.ConnectionString
				' A timeout of 0 lets OleDb queries run without a time limit.
				CType(ds, ActiveReports.DataSources.OleDBDataSource).CommandTimeout = 0
			Case DataProvider.SqlClient
				CType(ds, ActiveReports.DataSources.SqlDBDataSource).ConnectionString = DbCommand.DefaultConnection.ConnectionString
		End Select
		rep.DataSource = CType(ds, Object)
		' Initialize report user data
		ui = New Hashtable
		' The report can read these entries at run time; ProductVersion is shortened first.
		ui.Add("ReportName", ReportName)
		ui.Add("ReportDate", ReportDate)
		pv = Application.ProductVersion
		iPos = pv.IndexOf(".", 4)
		If iPos >= 0 Then
			pv = pv.Substring(0, iPos)
			iPos = pv.LastIndexOf(".")
			If iPos >= 0 Then
				pv = pv.Substring(0, iPos) & pv.Substring(iPos + 1)
			End If
		End If
		ui.Add("ProductVersion", pv)
		rep.UserData = ui

		fillClassName()
		fillFonts()
		fillFontSizes()

		' Nothing is selected yet, so all layout buttons start disabled.
		setModes(ToolbarMode.NoControls)

		' Only for the report whose name equals the setTerminzettel setting, and only while
		' setTerminzettelStandard is off. For that report the printer is taken from the "Printer"
		' section of the connection file through the Windows profile string calls.
		If Not setTerminzettelStandard.GetBoolean AndAlso ReportName = setTerminzettel.GetString Then
			Dim file As String = Database.Database.GetConnectionFile()
			Dim sb As New System.Text.StringBuilder(1000)
			Dim section As String = "Printer"
			Dim key As String = "Terminzettel"
			Dim strdefault As String = ""

			GetPrivateProfileString(section, key, strdefault, sb, 1000, file)
			PrintSettings.ParsePrinterSettings(sb.ToString(), False, True)
			If Not PrintSettings.NoPrinter Then
				' When ShouldSave is set, the printer and page settings are written back under the
				' Terminzettel keys, and the settings are then marked valid.
				If PrintSettings.ShouldSave Then
					section = "Printer"
					key = "Terminzettel"
					strdefault = CStr(PrintSettings.PrinterSettings.ToString())
					WritePrivateProfileString(section, key, strdefault, file)

					section = "Printer"
					key = "Terminzettel_Page"
					strdefault = PrintSettings.PrinterSettings.DefaultPageSettings.ToString()
					WritePrivateProfileString(section, key, strdefault, file)
					PrintSettings.IsValid = True
				End If

				' Applies the stored printer and its settings to the report document. The stored
				' page settings are parsed only when the Terminzettel_Page key has text; in both
				' cases the default page settings are then copied to the document.
				If PrintSettings.IsValid Then
					rep.Document.Printer.PrinterName = PrintSettings.PrinterName
					rep.Document.Printer.PrinterSettings = PrintSettings.PrinterSettings

					section = "Printer"
					key = "Terminzettel_Page"
					strdefault = ""
					GetPrivateProfileString(section, key, strdefault, sb, 1000, file)
					strdefault = sb.ToString()
					If strdefault > "" Then
						PrintSettings.ParsePageSettings(strdefault)
					End If
					rep.Document.Printer.DefaultPageSettings = PrintSettings.PrinterSettings.DefaultPageSettings
				End If
			End If
		End If

		ardMain.Focus()
	End Sub

	''' <summary>
	''' Compares a fresh serialization of the layout with ReportText and offers to save when they
	''' differ. The working directory is set back whatever the answer, and closing is never
	''' cancelled here.
	''' </summary>
	Private Sub ReportDesigner_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
		' *****************************************************************************************************************************************************************************************
		' Clean up settings with values
		' *****************************************************************************************************************************************************************************************
		If Me.XMLLayout(ardMain.Report) <> ReportText Then
			If MessageBox.Show("Wollen Sie die Änderungen speichern?", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
				Save()
			End If
		End If
		Directory.SetCurrentDirectory(m_SavePath)
	End Sub

	''' <summary>
	''' Alt plus a lowercase letter fires the matching command button, by building the click
	''' arguments and calling the handler directly. Alt combined with another modifier does not
	''' match, and every other key goes to the base class.
	''' </summary>
	Protected Overrides Function ProcessDialogChar(ByVal charCode As Char) As Boolean
		' *****************************************************************************************************************************************************************************************
		' Process keys for command bar
		' *****************************************************************************************************************************************************************************************
		If ModifierKeys = Keys.Alt Then
			Select Case charCode
				Case "s"c	' Save
					Dim ea As DotNetToolbarItemClickEventArgs = New DotNetToolbarItemClickEventArgs(btnSave)

					Me.CommandButtonClickHandler(Me, ea)
					ProcessDialogChar = True
					Exit Function
				Case "u"c	' Save as
					Dim ea As DotNetToolbarItemClickEventArgs = _
						 New DotNetToolbarItemClickEventArgs(btnSaveAs)

					Me.CommandButtonClickHandler(Me, ea)
					ProcessDialogChar = True
					Exit Function
				Case "l"c	' Load
					Dim ea As DotNetToolbarItemClickEventArgs = _
						 New DotNetToolbarItemClickEventArgs(btnLoad)

					Me.CommandButtonClickHandler(Me, ea)
					ProcessDialogChar = True
					Exit Function
				Case "e"c	' Settings
					Dim ea As DotNetToolbarItemClickEventArgs = _
						 New DotNetToolbarItemClickEventArgs(btnSettings)

					Me.CommandButtonClickHandler(Me, ea)
					ProcessDialogChar = True
					Exit Function
				Case "v"c	' Preview
					Dim ea As DotNetToolbarItemClickEventArgs = _
						 New DotNetToolbarItemClickEventArgs(btnPreview)

					Me.CommandButtonClickHandler(Me, ea)
					ProcessDialogChar = True
					Exit Function
			End Select
		End If

		ProcessDialogChar = MyBase.ProcessDialogChar(charCode)
	End Function

	''' <summary>
	''' Dispatches on the clicked button's ImageIndex, so the order of images on barCommand defines
	''' the commands. A button of another type fails the cast; that exception is caught, and the
	''' click does nothing.
	''' </summary>
	Private Sub CommandButtonClickHandler(ByVal sender As Object, ByVal e As DotNetWidgets.DotNetToolbarItemClickEventArgs) Handles barCommand.ButtonClick
		' *****************************************************************************************************************************************************************************************
		' Invoke the appropriate option (based on the selected button)
		' *****************************************************************************************************************************************************************************************
		Try
			Select Case CType(e.Button, DotNetWidgets.DotNetToolbarButtonItem).ImageIndex
				Case 0
					' Save
					If Me.Save() Then
						DialogResult = DialogResult.OK
						Me.Close()
					End If
				Case 1
					' Save as
					ardMain.ExecuteAction(DataDynamics.ActiveReports.Design.DesignerAction.FileSave)
				Case 2
					' Load
					ardMain.ExecuteAction(DataDynamics.ActiveReports.Design.DesignerAction.FileOpen)
				Case 3
					' page settings
					ardMain.ExecuteAction(DataDynamics.ActiveReports.Design.DesignerAction.PageSetup)
				' Preview copies the layout into a new report through a memory stream, so running
				' it in the viewer leaves the designer's report untouched. The stream is rewound
				' before loading, otherwise LoadLayout would start reading at its end.
				Case 4
					Dim rep As ActiveReports.ActiveReport
					Dim ms As New MemoryStream()

					rep = New ActiveReports.ActiveReport
					ardMain.Report.SaveLayout(ms)
					ms.Position = 0
					rep.LoadLayout(ms)
					ms.Close()
					Dim repView As New ReportViewer()
					repView.PreviewMode = True
					repView.Report = rep
					repView.ShowDialog()
					repView.Dispose()
			End Select
		Catch exc As InvalidCastException
		End Try
	End Sub

	''' <summary>
	''' Order matters only for the combos: selChangeReportToolbar lowers and resets the suppression
	''' flags itself, then the layout buttons and property grid follow the same selection.
	''' </summary>
	Private Sub ardMain_SelectionChanged() Handles ardMain.SelectionChanged
		' *****************************************************************************************************************************************************************************************
		' Changes to the selected objects must be tracked and acted upon
		' *****************************************************************************************************************************************************************************************
		selChangeReportToolbar()
		selChangeLayoutToolbar()
		selChangePropGrid()
	End Sub

	''' <summary>
	''' After any edit, each tlbReport button with a Tag is re-queried, so that Bold, alignment and
	''' similar buttons show the designer's current state. Buttons without a Tag are left alone.
	''' </summary>
	Private Sub ardMain_StatusChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ardMain.StatusChanged
		' *****************************************************************************************************************************************************************************************
		' When the report is edited, make sure the toolbar is properly enabled
		' *****************************************************************************************************************************************************************************************
		Dim iCount As Integer
		Dim bb As ToolBarButton

		For iCount = 0 To tlbReport.Buttons.Count - 1
			bb = tlbReport.Buttons(iCount)
			If Not bb.Tag Is Nothing Then
				setStatus(bb.Tag.ToString(), bb)
			End If
		Next
	End Sub

	Private Sub cmbClassName_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbClassName.SelectedIndexChanged
		' *****************************************************************************************************************************************************************************************
		' Changes to the selected objects must be tracked and acted upon
		' *****************************************************************************************************************************************************************************************
		If ExecuteCboClassName Then
			' An empty box is not applied, so clearing the text never wipes the class of the
			' selected controls.
			If cmbClassName.Text.Length Then
				setClassName()
			End If
		Else
			' A suppressed event only re-arms the flag, so the next change is applied. The flag
			' stays False until one change event consumes it or the toolbar refresh ends.
			ExecuteCboClassName = True
		End If
	End Sub

	''' <summary>
	''' A change of family goes through setFont, which also applies the size box when it has text.
	''' </summary>
	Private Sub cmbFonts_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbFonts.SelectedIndexChanged
		' *****************************************************************************************************************************************************************************************
		' Set the selected font based on the combo box content
		' *****************************************************************************************************************************************************************************************
		If ExecuteCboFontName Then
			If cmbFonts.Text.Length Then
				setFont()
			End If
		Else
			ExecuteCboFontName = True
		End If
	End Sub

	Private Sub cmbFontSize_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbFontSize.SelectedIndexChanged
		' *****************************************************************************************************************************************************************************************
		' Set the selected font size based on the combo box content
		' *****************************************************************************************************************************************************************************************
		If ExecuteCboFontSize Then
			' Like the font box, an empty size box applies nothing; when it has text, setFont
			' applies it together with the current family.
			If cmbFontSize.Text.Length Then
				setFont()
			End If
		Else
			ExecuteCboFontSize = True
		End If
	End Sub

	Private Sub tlbARToolbox_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tlbARToolbox.ButtonClick
		' *****************************************************************************************************************************************************************************************
		' Handle the Report tool bar click
		' *****************************************************************************************************************************************************************************************		
		If e.Button.Tag.ToString() <> "Pointer" Then
			ardMain.ToolBoxItem = e.Button.Tag.ToString()
		Else
			ardMain.ToolBoxItem = Nothing
		End If
	End Sub

	Private Sub tlbLayout_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tlbLayout.ButtonClick
		' *****************************************************************************************************************************************************************************************
		' Handle the Layout tool bar click
		' *****************************************************************************************************************************************************************************************		
		executeLayoutAction(e.Button.Tag.ToString())
	End Sub

	Private Sub tlbReport_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tlbReport.ButtonClick
		' *****************************************************************************************************************************************************************************************
		' Handle the Report tool bar click
		' *****************************************************************************************************************************************************************************************
		executeReportAction(e.Button.Tag.ToString())
	End Sub

	''' <summary>
	''' Serializes the designer's current report through an XmlTextWriter into memory as UTF-8 and
	''' returns it as a string. Save and the Closing handler both compare or store exactly this
	''' text.
	''' </summary>
	Public Function XMLLayout(ByVal report As ActiveReports.ActiveReport) As String
		' *****************************************************************************************************************************************************************************************
		' Retrieve the report as XML code
		' *****************************************************************************************************************************************************************************************
		Dim ss As String = String.Empty
		Dim ms As New MemoryStream
		Dim xt As New XmlTextWriter(CType(ms, Stream), System.Text.Encoding.UTF8)

		ardMain.Report.SaveLayout(xt)
		' Rewinds the stream after writing; otherwise ReadToEnd would start at the end and return
		' an empty string.
		ms.Position = 0
		Dim sr As New StreamReader(ms)
		Return sr.ReadToEnd
	End Function
End Class
