' Extends the combo box so it can take part in form validation through IValidate. Required marks
' the box as needing a selection and tints it with the Info colour. Validate rejects a required
' box with no selection and shows a message, then validates any child IValidate controls in tab
' order. Selection changes can mark an owning DialogBase as dirty. Focus brings the enclosing tab
' page forward before focusing.
Imports System.ComponentModel

Public Class ComboBoxBase
    Inherits System.Windows.Forms.ComboBox
    Implements IValidate
    Implements IComparable

    Private m_Hidden As Boolean
    <DefaultValue(GetType(Boolean), "False")> _
    Public Overridable Property Hidden() As Boolean Implements IValidate.Hidden
        Get
            Return m_Hidden
        End Get
        Set(ByVal Value As Boolean)
            m_Hidden = Value
        End Set
    End Property

    Private m_Required As Boolean
    <DefaultValue(GetType(Boolean), "False")> _
    Public Overridable Property Required() As Boolean Implements IValidate.Required
        Get
            Return m_Required
        End Get
        Set(ByVal Value As Boolean)
            m_Required = Value
            CheckColors()
        End Set
    End Property

    <Browsable(False)> _
    Public Overridable ReadOnly Property Index() As Integer Implements IValidate.Index
        Get
            Return TabIndex
        End Get
    End Property

    Private m_ValidateName As String
    <DefaultValue(CType(Nothing, String))> _
    Public Overridable Property ValidateName() As String Implements IValidate.Name
        Get
            ' An explicit non-empty name takes precedence over the one derived from the control
            ' name.
            If m_ValidateName > "" Then Return m_ValidateName
            Dim baseName As String = MyBase.Name
            Dim i As Integer = 0
            ' Strips a leading lowercase prefix, so "cboCountry" becomes "Country" and an
            ' all-lowercase name becomes empty.
            While i < baseName.Length AndAlso Char.IsLower(baseName.Chars(i))
                i += 1
            End While
            baseName = baseName.Substring(i)
            Return baseName
        End Get
        Set(ByVal Value As String)
            m_ValidateName = Value
        End Set
    End Property

    Public Overridable Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
        If obj Is Nothing Then Throw New ArgumentException("Nothing kann nicht mit " & Me.GetType.FullName & " verglichen werden.")
        If Not TypeOf obj Is IValidate Then Throw New ArgumentException("Typ " & obj.GetType.FullName & " kann nicht mit " & Me.GetType.FullName & " verglichen werden.")
        Dim vobj As IValidate = DirectCast(obj, IValidate)
        ' Orders controls by TabIndex, so 3 compared with 5 gives -2 and sorting follows tab
        ' order.
        Return Index - vobj.Index
    End Function

    Public Overridable Function Validate(Optional ByVal showMessage As Boolean = True) As Boolean Implements IValidate.Validate
        ' Hidden boxes always pass, and their children are not checked either.
        If Hidden Then Return True
        If Required AndAlso SelectedIndex < 0 Then
            If showMessage Then
                MessageBox.Show("Bitte wählen Sie einen Eintrag im Feld """ & ValidateName & """ aus.", FindForm.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' Moves focus to the box, switching to its tab page if needed, so the user sees
                ' which field is missing.
                Focus()
            End If
            Return False
        Else
            Dim valControls As New ArrayList
            For Each obj As Object In Me.Controls
                If TypeOf obj Is IValidate Then
                    valControls.Add(obj)
                End If
            Next
            ' ArrayList.Sort relies on each element's IComparable, so every child implementing
            ' IValidate must also be comparable.
            valControls.Sort()
            For Each v As IValidate In valControls
                ' Stops at the first failing child, so at most one message is shown per call.
                If Not v.Validate(showMessage) Then Return False
            Next
        End If
        Return True
    End Function

    Private m_AutoDirty As Boolean = True
    <DefaultValue(GetType(Boolean), "True")> _
    Public Overridable Property AutoDirty() As Boolean
        Get
            Return m_AutoDirty
        End Get
        Set(ByVal Value As Boolean)
            m_AutoDirty = Value
        End Set
    End Property

    ''' <summary>
    ''' Captures BackColor when the field initialises, and CheckColors restores this value when
    ''' Required is turned off.
    ''' </summary>
    Private m_DefaultBackColor As Color = BackColor
    Private Sub CheckColors()
        If Enabled Then
            If Required Then
                BackColor = System.Drawing.SystemColors.Info
            Else
                BackColor = m_DefaultBackColor
            End If
        Else
            ' A disabled box is always shown white, whatever Required says.
            BackColor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' Shadows only hides the base method, so calling Focus through a Control reference skips the
    ''' tab page activation.
    ''' </summary>
    Public Shadows Function Focus() As Boolean
        ControlBase.ActivateTabPage(Me)
        Return MyBase.Focus
    End Function

    Protected Overrides Sub OnEnabledChanged(ByVal e As EventArgs)
        MyBase.OnEnabledChanged(e)
        CheckColors()
    End Sub

    Protected Overrides Sub OnSelectedIndexChanged(ByVal e As EventArgs)
        MyBase.OnSelectedIndexChanged(e)
        If AutoDirty Then
            Dim f As Form = FindForm()
            ' Only forms derived from DialogBase carry a Dirty flag; on other forms a selection
            ' change is not tracked.
            If TypeOf f Is DialogBase Then
                CType(f, DialogBase).Dirty = True
            End If
        End If
    End Sub
End Class
