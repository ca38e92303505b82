''' <summary>
''' Colour picker that the plan and resource dialogs open below their colour buttons: a
''' ColorListBox of the names in AllColors. OK, Enter or a double-click take the selected colour.
''' </summary>
Public Class ColorDialog
    Inherits Form

    Private Shared m_AllColors As String() = DefaultColors()

    Private WithEvents lstColors As New ColorListBox
    Private WithEvents btnOK As New Button
    Private btnCancel As New Button

    Public Sub New()
        Text = "Farbe"
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        ShowInTaskbar = False
        ClientSize = New Size(200, 260)
        lstColors.SetBounds(4, 4, 192, 220)
        lstColors.Fill()
        lstColors.Items.Clear()
        lstColors.Items.AddRange(m_AllColors)
        btnOK.Text = "OK"
        btnOK.DialogResult = DialogResult.OK
        btnOK.SetBounds(40, 230, 75, 24)
        btnCancel.Text = "Abbrechen"
        btnCancel.DialogResult = DialogResult.Cancel
        btnCancel.SetBounds(120, 230, 75, 24)
        Controls.AddRange(New System.Windows.Forms.Control() {lstColors, btnOK, btnCancel})
        AcceptButton = btnOK
        CancelButton = btnCancel
    End Sub

    ''' <summary>
    ''' The colour names offered; ColorComboBox also looks ARGB values up here. Without SetColors
    ''' these are the KnownColor names that are not system colours.
    ''' </summary>
    Public Shared ReadOnly Property AllColors() As String()
        Get
            Return m_AllColors
        End Get
    End Property

    ''' <summary>
    ''' Replaces AllColors by the colour names of the setting Global/Colors, separated by ";".
    ''' </summary>
    Public Shared Sub SetColors(ByVal colors As String)
        m_AllColors = (From name In colors.Split(";"c) Where name.Trim > "" Select name.Trim).ToArray
    End Sub

    ''' <summary>
    ''' Transparent when nothing is selected. Setting a named colour that the list lacks adds it.
    ''' </summary>
    Public Property SelectedColor() As Color
        Get
            If lstColors.SelectedItem Is Nothing Then Return Color.Transparent
            Return Color.FromName(CStr(lstColors.SelectedItem))
        End Get
        Set(ByVal Value As Color)
            For Each name As String In lstColors.Items
                If Color.FromName(name).ToArgb = Value.ToArgb Then
                    lstColors.SelectedItem = name
                    Return
                End If
            Next
            If Value.IsNamedColor Then
                lstColors.Items.Add(Value.Name)
                lstColors.SelectedItem = Value.Name
            End If
        End Set
    End Property

    Private Sub ColorsDoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lstColors.DoubleClick
        If lstColors.SelectedItem IsNot Nothing Then
            DialogResult = DialogResult.OK
        End If
    End Sub

    Private Shared Function DefaultColors() As String()
        Dim names As String() = [Enum].GetNames(GetType(KnownColor))
        Return (From name In names Where Not Color.FromName(name).IsSystemColor).ToArray
    End Function

End Class
