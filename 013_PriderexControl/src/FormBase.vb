' Base form that holds process-wide settings in shared properties and per-form state such as the
' record key, help index and activation flags. Before the form is shown, Show or ShowDialog runs
' Customize. Customize gets layout XML either from a file named after the form or from LoadLayout,
' then applies it through LayoutXml, which finds controls by name with FindControl. The Activated
' event leads to OnActivate, which runs the Activate hook and focuses StartControl, but only on
' the first activation. F1 goes through OnHelp to Help. Many members are empty overridable hooks
' or placeholders that derived forms fill in.
Imports Priderex.Common
Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls
Imports System.IO
Imports System.Text
Imports System.Xml

Public Class FormBase
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6, 13)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font

    End Sub

    ''' <summary>
    ''' All shared fields below keep one copy for every form in the process. Setting a value through
    ''' any form changes it for all of them.
    ''' </summary>
    Private Shared m_CustomerCode As String
    Public Shared Property CustomerCode() As String
        Get
            Return m_CustomerCode
        End Get
        Set(ByVal value As String)
            m_CustomerCode = value
        End Set
    End Property

    ''' <summary>
    ''' When this is False, Help returns at once and F1 does nothing visible.
    ''' </summary>
    Private Shared m_HelpActive As Boolean
    Public Shared Property HelpActive() As Boolean
        Get
            Return m_HelpActive
        End Get
        Set(ByVal value As Boolean)
            m_HelpActive = value
        End Set
    End Property

    ''' <summary>
    ''' Used by HelpIndex as the last fallback, when neither an explicit index nor a HelpEnumType
    ''' match is available.
    ''' </summary>
    Private Shared m_HelpDefaultIndex As Integer
    Public Shared Property HelpDefaultIndex() As Integer
        Get
            Return m_HelpDefaultIndex
        End Get
        Set(ByVal value As Integer)
            m_HelpDefaultIndex = value
        End Set
    End Property

    ''' <summary>
    ''' An enum type whose member names are compared with each form's Name to find that form's help
    ''' index.
    ''' </summary>
    Private Shared m_HelpEnumType As Type
    Public Shared Property HelpEnumType() As Type
        Get
            Return m_HelpEnumType
        End Get
        Set(ByVal value As Type)
            m_HelpEnumType = value
        End Set
    End Property

    Private Shared m_LicenseCode As String
    Public Shared Property LicenseCode() As String
        Get
            Return m_LicenseCode
        End Get
        Set(ByVal value As String)
            m_LicenseCode = value
        End Set
    End Property

    Private Shared m_LicenseKey As Object
    Public Shared Property LicenseKey() As Object
        Get
            Return m_LicenseKey
        End Get
        Set(ByVal value As Object)
            m_LicenseKey = value
        End Set
    End Property

    Private Shared m_ProductCode As String
    Public Shared Property ProductCode() As String
        Get
            Return m_ProductCode
        End Get
        Set(ByVal value As String)
            m_ProductCode = value
        End Set
    End Property

    Private Shared m_TimerInterval As Integer
    Public Shared Property TimerInterval() As Integer
        Get
            Return m_TimerInterval
        End Get
        Set(ByVal value As Integer)
            m_TimerInterval = value
        End Set
    End Property

    Private m_Activated As Boolean = False
    Public Overridable Property Activated() As Boolean
        Get
            Return m_Activated
        End Get
        Set(ByVal Value As Boolean)
            m_Activated = Value
        End Set
    End Property

    ''' <summary>
    ''' -1 means "not set". The getter resolves the index in three steps: an explicit value of 0 or
    ''' more wins; otherwise the form's Name is parsed as a member of HelpEnumType; otherwise
    ''' HelpDefaultIndex is used. For example, with no explicit index and a Name that is not in the
    ''' enum, Enum.Parse throws, the empty Catch swallows it, and HelpDefaultIndex is returned.
    ''' </summary>
    Private m_HelpIndex As Integer = -1
    Public Overridable Property HelpIndex() As Integer
        Get
            If m_HelpIndex >= 0 Then
                Return m_HelpIndex
            End If
            If HelpEnumType IsNot Nothing Then
                Try
                    Return CInt([Enum].Parse(HelpEnumType, Me.Name))
                Catch
                End Try
            End If
            Return HelpDefaultIndex
        End Get
        Set(ByVal Value As Integer)
            m_HelpIndex = Value
        End Set
    End Property

    ''' <summary>
    ''' IndexValue holds either a single key or an Object() array for a composite key. IdValue reads
    ''' or writes element 0 of the array, or the whole value when it is not an array. In the array
    ''' case the setter changes the array in place and does not replace it.
    ''' </summary>
    Public Overridable Property IdValue() As Object
        Get
            If TypeOf IndexValue Is Object() Then
                Return CType(IndexValue, Object())(0)
            Else
                Return IndexValue
            End If
        End Get
        Set(ByVal Value As Object)
            If TypeOf IndexValue Is Object() Then
                CType(IndexValue, Object())(0) = Value
            Else
                IndexValue = Value
            End If
        End Set
    End Property

    Private m_IndexValue As Object
    Public Overridable Property IndexValue() As Object
        Get
            Return m_IndexValue
        End Get
        Set(ByVal Value As Object)
            m_IndexValue = Value
        End Set
    End Property

    ''' <summary>
    ''' Placeholder for derived forms: the getter always returns Transparent, and the setter
    ''' discards its value.
    ''' </summary>
    Public Overridable Property InfoColor() As System.Drawing.Color
        Get
            Return Color.Transparent
        End Get
        Set(ByVal Value As System.Drawing.Color)

        End Set
    End Property

    ''' <summary>
    ''' Placeholder: the getter returns Nothing, and assigned text is dropped unless a derived form
    ''' overrides this.
    ''' </summary>
    Public Overridable Property InfoText() As String
        Get
            Return Nothing
        End Get
        Set(ByVal value As String)

        End Set
    End Property

    ''' <summary>
    ''' Set to True by the Activated event handler and to False by the Deactivate handler, so it
    ''' reflects whether the form currently has activation.
    ''' </summary>
    Private m_ShouldActivate As Boolean = False
    Public Overridable Property ShouldActivate() As Boolean
        Get
            Return m_ShouldActivate
        End Get
        Set(ByVal Value As Boolean)
            m_ShouldActivate = Value
        End Set
    End Property

    ''' <summary>
    ''' Selects what Help does: when True it shows the dialog, otherwise it opens a browser.
    ''' </summary>
    Public Shared Property ServerMode As Boolean = False

    ''' <summary>
    ''' Second part of a composite key. It returns Nothing unless IndexValue is an array with at
    ''' least two elements. In the same cases the setter silently does nothing, so a single key is
    ''' never turned into an array.
    ''' </summary>
    Public Overridable Property Id2Value() As Object
        Get
            If TypeOf IndexValue Is Object() AndAlso CType(IndexValue, Object()).Length > 1 Then
                Return CType(IndexValue, Object())(1)
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As Object)
            If TypeOf IndexValue Is Object() AndAlso CType(IndexValue, Object()).Length > 1 Then
                CType(IndexValue, Object())(1) = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The control that receives focus the first time the form is activated. It may be Nothing.
    ''' </summary>
    Private m_StartControl As System.Windows.Forms.Control
    Public Overridable Property StartControl() As System.Windows.Forms.Control
        Get
            Return m_StartControl
        End Get
        Set(ByVal value As System.Windows.Forms.Control)
            m_StartControl = value
        End Set
    End Property

    ''' <summary>
    ''' Placeholder like InfoText: it reads as Nothing and ignores writes.
    ''' </summary>
    Public Overridable Property StatusText() As String
        Get
            Return Nothing
        End Get
        Set(ByVal value As String)

        End Set
    End Property

    ''' <summary>
    ''' Hook called by OnActivate only on the first activation, before focus moves to StartControl.
    ''' </summary>
    Public Overridable Sub Activate()

    End Sub

    ''' <summary>
    ''' Returns False when the active control is a Button, a multiline TextBox or a multiline
    ''' RichTextBox. Nested containers are searched recursively. Containers are descended into only
    ''' when they are none of those three types. Returns True when no such control is active.
    ''' </summary>
    Protected Overridable Function CanEnter(ByVal controlList As System.Windows.Forms.Control.ControlCollection) As Boolean
        For Each item As System.Windows.Forms.Control In controlList
            If TypeOf item Is Button Then
                If Me.ActiveControl Is item Then
                    Return False
                End If
            ElseIf TypeOf item Is TextBox Then
                If Me.ActiveControl Is item AndAlso CType(item, TextBox).Multiline Then
                    Return False
                End If
            ElseIf TypeOf item Is RichTextBox Then
                If Me.ActiveControl Is item AndAlso CType(item, RichTextBox).Multiline Then
                    Return False
                End If
            ElseIf item.Controls.Count > 0 Then
                If Not CanEnter(item.Controls) Then
                    Return False
                End If
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' When rights is non-empty, access is granted if UserRights contains it as a substring or
    ''' UserRights is "*". AndAlso binds tighter than OrElse, so the "*" test stands on its own. For
    ''' example, UserRights "ABC" grants rights "B". When rights is empty or Nothing (VB compares
    ''' Nothing as ""), any non-empty UserRights grants access. Every other case falls through to a
    ''' denial.
    ''' </summary>
    Public Overridable Function CheckRights(ByVal rights As String, Optional ByVal showMessage As Boolean = True) As Boolean
        If rights > "" Then
            If DbConnection.UserRights > "" AndAlso _
              DbConnection.UserRights.IndexOf(rights) >= 0 OrElse DbConnection.UserRights = "*" _
            Then
                Return True
            End If
        ElseIf DbConnection.UserRights > "" Then
            Return True
        End If

        ' The denial notice is shown only when the caller asks for it. The return value is False
        ' either way.
        If showMessage Then
            MessageBox.Show( _
                        "Sie verfügen nicht über die Berechtigung, diese Funktion auszuführen.", _
                        "Sicherheitshinweis", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Information)
        End If
        Return False
    End Function

    ''' <summary>
    ''' The layout file name is the form's Name plus ".xml" and is resolved against the current
    ''' directory. When the file exists, its text is read with the system default encoding and
    ''' passed to SaveLayout before it is applied. Otherwise LoadLayout supplies the text. Empty
    ''' text leaves the designer layout unchanged.
    ''' </summary>
    Protected Overridable Sub Customize()
        Dim layoutFile As String = Me.Name & ".xml"
        Dim layoutText As String = ""

        If File.Exists(layoutFile) Then
            Dim streamReader As New StreamReader(layoutFile, Encoding.Default)
            layoutText = streamReader.ReadToEnd
            SaveLayout(layoutText)
        Else
            layoutText = Me.LoadLayout()
        End If

        If layoutText > "" Then
            Me.LayoutXml(layoutText)
        End If
    End Sub

    ''' <summary>
    ''' Hook for loading data; it is empty here.
    ''' </summary>
    Public Overridable Sub Fill()

    End Sub

    ''' <summary>
    ''' Depth-first search by exact Name that returns the first match, or Nothing. A child's
    ''' descendants are searched before that child's later siblings.
    ''' </summary>
    Public Function FindControl(ByVal controlName As String) As System.Windows.Forms.Control
        Return FindControlRecursive(controlName, Me)
    End Function

    Private Function FindControlRecursive(ByVal controlName As String, ByVal parent As System.Windows.Forms.Control) As System.Windows.Forms.Control
        For Each child As System.Windows.Forms.Control In parent.Controls
            If child.Name = controlName Then
                Return child
            ElseIf child.Controls.Count > 0 Then
                Dim grandChild As System.Windows.Forms.Control = FindControlRecursive(controlName, child)
                If grandChild IsNot Nothing Then
                    Return grandChild
                End If
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Adds half the size to the location, using integer division. Example: Location (100, 50) and
    ''' size 400x300 give (300, 200).
    ''' </summary>
    Public Overridable Function GetCenter() As Point
        Dim center As Point = Me.Location

        center.X += Me.Width \ 2
        center.Y += Me.Height \ 2
        Return center
    End Function

    ''' <summary>
    ''' Win32 GetFocus returns the handle of the focused window belonging to the calling thread, or
    ''' zero. GetFocusControl maps that handle to a WinForms control and returns Nothing when there
    ''' is no focus or the handle belongs to no WinForms control.
    ''' </summary>
    Public Declare Function GetFocus Lib "user32.dll" () As System.IntPtr
    Protected Function GetFocusControl() As System.Windows.Forms.Control
        Dim FocusControl As System.Windows.Forms.Control = Nothing
        Dim rFocusControl As IntPtr = GetFocus()


        If Not IntPtr.Zero.Equals(rFocusControl) Then
            FocusControl = System.Windows.Forms.Control.FromHandle(rFocusControl)
        End If
        Return FocusControl
    End Function

    ''' <summary>
    ''' Collects every FormBase nested as a child control at any depth, but not this form itself.
    ''' The search also continues inside nested FormBase instances.
    ''' </summary>
    Public Overridable Function GetForms() As ArrayList
        Dim forms As New ArrayList
        GetFormsRecursive(Me, forms)
        Return forms
    End Function

    Private Sub GetFormsRecursive(ByVal parent As System.Windows.Forms.Control, ByRef forms As ArrayList)
        For Each child As System.Windows.Forms.Control In parent.Controls
            If TypeOf child Is FormBase Then
                forms.Add(child)
            End If
            GetFormsRecursive(child, forms)
        Next
    End Sub

    ''' <summary>
    ''' Help does nothing when HelpActive is False. In ServerMode it shows a modal dialog centred on
    ''' the parent. Otherwise it opens the online manual through OpenUrl.
    ''' </summary>
    Public Overridable Sub Help()
        If Not HelpActive Then
            Exit Sub
        End If

        If ServerMode Then
            Dim dlg As New HandbuchLinkDialog With {
            .StartPosition = FormStartPosition.CenterParent
            }

            dlg.ShowDialog()
            Exit Sub
        End If

        OpenUrl("https://manual.example/help/")
    End Sub

    ''' <summary>
    ''' Opens the address in the system's browser (or mail program). Mono hands an address to no
    ''' opener, so on Linux the desktop's xdg-open gets it, quoted as one argument.
    ''' </summary>
    Public Shared Sub OpenUrl(url As String)
        If Environment.OSVersion.Platform = PlatformID.Unix Then Process.Start("xdg-open", """" & url & """") Else Process.Start(url)
    End Sub

    ''' <summary>
    ''' Expected XML: a root element whose child elements are named after controls (matched by exact
    ''' Name), with attributes that set properties. For a GridEX, grandchild elements are named
    ''' after columns. For example, &lt;Layout&gt;&lt;txtName left="10"
    ''' visible="false"/&gt;&lt;/Layout&gt;. Attribute names are matched case-insensitively, and
    ''' unknown ones are ignored. A parse error or bad value ends processing silently, and settings
    ''' already applied remain.
    ''' </summary>
    Protected Overridable Sub LayoutXml(ByVal xml As String)
        Try
            Dim doc As New XmlDocument
            doc.LoadXml(xml)

            For Each node As XmlNode In doc.DocumentElement.ChildNodes
                Dim target As System.Windows.Forms.Control = Me.FindControl(node.Name)
                If target IsNot Nothing Then
                    For Each attr As XmlAttribute In node.Attributes
                        Select Case attr.Name.ToLower
                            Case "enabled"
                                target.Enabled = Boolean.Parse(attr.Value)
                            ' Clears the grid's existing groupings whether the box is being shown
                            ' or hidden.
                            Case "groupbyboxvisible"
                                If TypeOf target Is GridEX Then
                                    With CType(target, GridEX)
                                        .GroupByBoxVisible = Boolean.Parse(attr.Value)
                                        .RootTable.Groups.Clear()
                                    End With
                                End If
                            Case "height"
                                target.Height = Integer.Parse(attr.Value)
                            ' The hidden and required attributes affect only IValidate controls;
                            ' other controls ignore them.
                            Case "hidden"
                                If TypeOf target Is IValidate Then
                                    CType(target, IValidate).Hidden = Boolean.Parse(attr.Value)
                                End If
                            Case "left"
                                target.Left = Integer.Parse(attr.Value)
                            Case "required"
                                If TypeOf target Is IValidate Then
                                    CType(target, IValidate).Required = Boolean.Parse(attr.Value)
                                End If
                            Case "text"
                                target.Text = attr.Value
                            Case "top"
                                target.Top = Integer.Parse(attr.Value)
                            ' Hiding an IValidate control also marks it Hidden. Setting visible to
                            ' true does not clear Hidden.
                            Case "visible"
                                target.Visible = Boolean.Parse(attr.Value)
                                If Not target.Visible Then
                                    If TypeOf target Is IValidate Then
                                        CType(target, IValidate).Hidden = True
                                    End If
                                End If
                            Case "width"
                                target.Width = Integer.Parse(attr.Value)
                        End Select
                    Next
                    ' Columns are looked up by the element name in the root table. The null check
                    ' skips names that the indexer does not resolve.
                    If TypeOf target Is GridEX Then
                        For Each columnNode As XmlNode In node.ChildNodes
                            Dim column As GridEXColumn = CType(target, GridEX).RootTable.Columns(columnNode.Name)
                            If column IsNot Nothing Then
                                For Each attr As XmlAttribute In columnNode.Attributes
                                    Select Case attr.Name.ToLower
                                        Case "caption"
                                            column.Caption = attr.Value
                                        Case "datamember"
                                            column.DataMember = attr.Value
                                        Case "formatstring"
                                            column.FormatString = attr.Value
                                        Case "visible"
                                            column.Visible = Boolean.Parse(attr.Value)
                                        Case "width"
                                            column.Width = Integer.Parse(attr.Value)
                                    End Select
                                Next
                            End If
                        Next
                    End If
                End If

            Next
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Returns an empty string by default, so without an override and without a layout file no
    ''' layout is applied.
    ''' </summary>
    Protected Overridable Function LoadLayout() As String
        Return ""
    End Function

    ''' <summary>
    ''' Receives layout text read from a file in Customize. It does nothing here.
    ''' </summary>
    Protected Overridable Sub SaveLayout(ByVal xml As String)

    End Sub

    ''' <summary>
    ''' Runs Customize unless the caller passes False, then shows the form modelessly.
    ''' </summary>
    Public Overridable Overloads Sub Show(Optional ByVal doCustomize As Boolean = True)
        If doCustomize Then Me.Customize()
        MyBase.Show()
    End Sub

    ''' <summary>
    ''' Always runs Customize. For a manually positioned form, it pulls the form left or up so its
    ''' right and bottom edges stay inside the working area of the screen that contains the
    ''' location. Example: area right edge 1920, X = 1700, width 400 gives X = 1520. Left and top
    ''' edges are not adjusted.
    ''' </summary>
    Public Overridable Overloads Function ShowDialog() As DialogResult
        Me.Customize()
        If Me.StartPosition = FormStartPosition.Manual Then
            Dim position As Point = Me.Location
            Dim area As Rectangle = Screen.GetWorkingArea(position)

            If position.X + Me.Width > area.Right Then
                position.X = area.Right - Me.Width
            End If
            If position.Y + Me.Height > area.Bottom Then
                position.Y = area.Bottom - Me.Height
            End If
            Me.Location = position
        End If
        Return MyBase.ShowDialog()
    End Function

    ''' <summary>
    ''' Checks only direct children of the form that implement IValidate; validators inside
    ''' containers are not included. ArrayList.Sort orders them through their IComparable
    ''' implementation, so the items must be comparable. Validation stops at the first failure and
    ''' returns False.
    ''' </summary>
    Public Overridable Shadows Function Validate(Optional ByVal showMessage As Boolean = True) As Boolean
        Dim list As New ArrayList

        For Each item As Object In Me.Controls
            If TypeOf item Is IValidate Then
                list.Add(item)
            End If
        Next
        list.Sort()
        For Each validator As IValidate In list
            If Not validator.Validate(showMessage) Then
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' OnActivate runs before ShouldActivate is set, so during the first-activation work
    ''' ShouldActivate still holds its previous value.
    ''' </summary>
    Private Sub ActivatedHandler(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Activated
        Me.OnActivate()
        Me.ShouldActivate = True
    End Sub

    Private Sub DeactivateHandler(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Deactivate
        Me.ShouldActivate = False
    End Sub

    ''' <summary>
    ''' Activated is set only after Activate and the focus step complete. If either throws, the flag
    ''' stays False and the next activation tries again.
    ''' </summary>
    Public Overridable Sub OnActivate()
        If Not Me.Activated Then
            Me.Activate()

            If Me.StartControl IsNot Nothing Then
                ControlBase.ActivateTabPage(StartControl)
                Me.StartControl.Focus()
            End If
            Me.Activated = True
        End If
    End Sub

    Public Overridable Sub OnHelp()
        Me.Help()
    End Sub

    ''' <summary>
    ''' F1 is treated as a help request and reported as handled. All other keys go to the base
    ''' form's dialog-key processing.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        Select Case keyData
            Case Keys.F1
                Me.OnHelp()
                Return True
        End Select

        Return MyBase.ProcessDialogKey(keyData)
    End Function
End Class
