' A tab control that takes part in validation through IValidate. Validate walks the pages in order
' and collects each page's directly contained IValidate controls. It sorts them with CompareTo by
' Index, which is the tab index. It stops with False at the first control that fails, so later
' controls and pages are not checked. Hidden and Required are only stored here.
Imports System.ComponentModel

Public Class TabControlBase
    Inherits TabControl
    Implements IValidate, IComparable

    Public Sub New()
        MyBase.New()
    End Sub

#Region "IValidate"

    <DefaultValue(GetType(Boolean), "False")>
    Public Overridable Overloads Property Hidden As Boolean Implements IValidate.Hidden
        Get
            Return m_Hidden
        End Get
        Set(ByVal value As Boolean)
            m_Hidden = value
        End Set
    End Property
    Private m_Hidden As Boolean

    <DefaultValue(GetType(Boolean), "False")>
    Public Overridable Overloads Property Required As Boolean Implements IValidate.Required
        Get
            Return m_Required
        End Get
        Set(ByVal value As Boolean)
            m_Required = value
        End Set
    End Property
    Private m_Required As Boolean

    <Browsable(False)>
    Public Overridable ReadOnly Overloads Property Index As Integer Implements IValidate.Index
        Get
            Return MyBase.TabIndex
        End Get
    End Property

    <DefaultValue(CType(Nothing, String))>
    Public Overridable Property ValidateName As String Implements IValidate.Name
        Get
            If m_ValidateName > "" Then
                Return m_ValidateName
            Else
                ' Without an explicit name, the leading lowercase prefix of the control name is
                ' cut, e.g. "tabAddress" gives "Address"; an all-lowercase name gives an empty
                ' string.
                Dim baseName As String = MyBase.Name
                Dim i As Integer = 0
                While i < baseName.Length AndAlso Char.IsLower(baseName.Chars(i))
                    i += 1
                End While
                baseName = baseName.Substring(i)
                Return baseName
            End If
        End Get
        Set(ByVal value As String)
            m_ValidateName = value
        End Set
    End Property
    Private m_ValidateName As String

    Public Overridable Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
        If obj IsNot Nothing Then
            If TypeOf obj Is IValidate Then
                Dim v As IValidate = CType(obj, IValidate)
                ' E.g. tab index 2 against 5 gives -3, so this control sorts first.
                Return Me.Index - v.Index
            Else
                Throw New ArgumentException("Typ " & obj.GetType().FullName & " kann nicht mit " & Me.GetType().FullName & " verglichen werden.")
            End If
        Else
            Throw New ArgumentException("Nothing kann nicht mit " & Me.GetType().FullName & " verglichen werden.")
        End If
    End Function

    Public Overridable Function Validate(Optional showMessage As Boolean = True) As Boolean Implements IValidate.Validate
        For Each page As TabPage In TabPages
            Dim validateControls As New ArrayList

            ' Only direct children of the page are collected; controls nested deeper are not
            ' gathered here.
            For Each obj As Object In page.Controls
                If TypeOf obj Is IValidate Then validateControls.Add(obj)
            Next

            ' ArrayList.Sort compares the elements through IComparable, so each collected control
            ' must implement it.
            validateControls.Sort()

            For Each ctrl As IValidate In validateControls
                If Not ctrl.Validate(showMessage) Then Return False
            Next
        Next

        Return True
    End Function

#End Region

End Class
