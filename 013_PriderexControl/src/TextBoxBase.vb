' Makes a text box take part in form validation through IValidate. A field can be skipped (Hidden)
' or must hold non-blank text (Required), and its tab index orders it among other validatable
' controls. Required and Enabled together decide the background colour through CheckColors.
' Validate checks the field itself, then its nested IValidate children in tab order, which
' CompareTo provides. Editing the text marks an owning DialogBase as dirty, and Focus first brings
' the field's tab page forward.
Option Explicit On
Option Strict On

Imports System.Drawing
Imports System.Windows.Forms

Public Class TextBoxBase
    Inherits TextBox
    Implements IValidate, IComparable

    Private m_Hidden As Boolean                   'Hidden-Property
    Private m_Required As Boolean                 'Required-Property
    Private m_ValidateName As String              'Validate-Name-Property

    ''' <summary>
    ''' Captured once in the constructor so that clearing Required can restore the original colour.
    ''' </summary>
    Private m_DefaultBackColor As Color

    Public Sub New()
        MyBase.New()
        m_DefaultBackColor = BackColor
    End Sub

#Region "Properties"
    <System.ComponentModel.DefaultValue(GetType(Boolean), "False")>
    Public Overridable Property Hidden() As Boolean Implements IValidate.Hidden
        Get
            Return m_Hidden
        End Get
        Set(value As Boolean)
            m_Hidden = value
        End Set
    End Property

    <System.ComponentModel.DefaultValue(GetType(Boolean), "False")>
    Public Overridable Overloads Property Required() As Boolean Implements IValidate.Required
        Get
            Return m_Required
        End Get
        Set(value As Boolean)
            m_Required = value
            ' Recolours at once, so the highlight follows the flag without waiting for an Enabled
            ' change.
            CheckColors()
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Overridable ReadOnly Property Index() As Integer Implements IValidate.Index
        Get
            ' CompareTo compares this value, so validation order follows TabIndex.
            Return MyBase.TabIndex
        End Get
    End Property

    <System.ComponentModel.DefaultValue(CType(Nothing, String))> _
    Public Overridable Property ValidateName() As String Implements IValidate.Name
        Get
            ' The string comparison is true only when an explicit name has been assigned.
            If m_ValidateName > "" Then
                Return m_ValidateName
            Else
                ' Without an explicit name, the leading lowercase prefix of the control name is
                ' stripped: "txtFirstName" gives "FirstName". An all-lowercase name gives an empty
                ' result.
                Dim n As String = MyBase.Name
                Dim i As Integer = 0
                While i < n.Length AndAlso Char.IsLower(n.Chars(i))
                    i += 1
                End While
                n = n.Substring(i)
                Return n
            End If
        End Get
        Set(value As String)
            m_ValidateName = value
        End Set
    End Property
#End Region

#Region "Methods"
    Public Overridable Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
        If obj IsNot Nothing Then
            If TypeOf obj Is IValidate Then
                Dim v As IValidate = CType(obj, IValidate)
                ' The difference orders controls by tab index: 3 against 5 gives -2, so tab index
                ' 3 sorts first.
                Return Index - v.Index
            Else
                Throw New ArgumentException("Typ " + obj.[GetType]().FullName + " kann nicht mit " + [GetType]().FullName + " verglichen werden.")
            End If
        Else
            Throw New ArgumentException("Nothing kann nicht mit " + [GetType]().FullName + " verglichen werden.")
        End If
    End Function

    ''' <summary>
    ''' Überprüft ob zulässige Werte eingegeben wurden
    ''' </summary>
    Public Overridable Function Validate(Optional showMessage As Boolean = True) As Boolean Implements IValidate.Validate
        If Hidden Then
            Return True
        ElseIf Required AndAlso Text.Trim() <= "" Then
            If showMessage Then
                ' The owning form's caption becomes the message title, so the control is expected
                ' to sit on a form when messages are shown.
                MessageBox.Show("Bitte geben Sie einen Wert im Feld """ + ValidateName + """ ein.", FindForm().Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' Calls the shadowing Focus below, so a field on a hidden tab page is brought into
                ' view.
                Focus()
            End If
            Return False
        Else
            ' Nested IValidate controls are sorted through their CompareTo and checked in tab
            ' order, and the first failure stops the loop.
            Dim sortA As New ArrayList()
            For Each ctrl As Object In Me.Controls
                If TypeOf ctrl Is IValidate Then
                    sortA.Add(ctrl)
                End If
            Next
            sortA.Sort()
            For Each ctrl As IValidate In sortA
                If Not ctrl.Validate(showMessage) Then
                    Return False
                End If
            Next
            Return True
        End If
    End Function

    ''' <summary>
    ''' A disabled box is white whatever Required says. An enabled required box gets the Info
    ''' colour, and any other box gets the colour captured at construction.
    ''' </summary>
    Private Sub CheckColors()
        If Enabled Then
            If m_Required Then
                BackColor = SystemColors.Info
            Else
                BackColor = m_DefaultBackColor
            End If
        Else
            BackColor = Color.White
        End If
    End Sub
#End Region

#Region "CustomEvents"
    ''' <summary>
    ''' Declared Shadows, so it takes effect only when called through a TextBoxBase reference.
    ''' </summary>
    Public Shadows Function Focus() As Boolean
        Priderex.Control.ControlBase.ActivateTabPage(Me)
        Return MyBase.Focus()
    End Function

    Protected Overrides Sub OnEnabledChanged(e As EventArgs)
        MyBase.OnEnabledChanged(e)
        CheckColors()
    End Sub

    Protected Overrides Sub OnTextChanged(e As EventArgs)
        MyBase.OnTextChanged(e)
        ' Programmatic text changes also set Dirty, not only user typing.
        Dim f As Form = FindForm()
        If TypeOf f Is DialogBase Then
            DirectCast(f, DialogBase).Dirty = True
        End If
    End Sub

#End Region

End Class
