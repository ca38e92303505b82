' A panel that takes part in IValidate validation by validating its own IValidate child controls
' in TabIndex order, stopping at the first that fails. Its ordering and naming follow the same
' rules as MultiColumnComboBase: CompareTo subtracts tab indexes, and ValidateName strips leading
' lowercase letters from the control name.
Imports System.ComponentModel
Public Class PanelBase
    Inherits System.Windows.Forms.Panel
    Implements IValidate
    Implements IComparable

    Private m_Hidden As Boolean
    <DefaultValue(GetType(Boolean), "False")> _
    Public Overridable Property Hidden() As Boolean Implements IValidate.Hidden
        Get
            Return Me.m_Hidden
        End Get
        Set(ByVal Value As Boolean)
            Me.m_Hidden = Value
        End Set
    End Property

    ''' <summary>
    ''' Required starts as True, so by default the children are validated even while the panel is
    ''' not visible.
    ''' </summary>
    Private m_Required As Boolean = True
    <DefaultValue(GetType(Boolean), "True")> _
    Public Overridable Property Required() As Boolean Implements IValidate.Required
        Get
            Return Me.m_Required
        End Get
        Set(ByVal Value As Boolean)
            Me.m_Required = Value
        End Set
    End Property

    <Browsable(False)> _
        Public Overridable ReadOnly Property Index() As Integer Implements IValidate.Index
        Get
            Return Me.TabIndex
        End Get
    End Property

    Private m_ValidateName As String
    <DefaultValue(CStr(Nothing))> _
    Public Overridable Property ValidateName() As String Implements IValidate.Name
        Get
            Dim erg As String
            If Me.m_ValidateName > "" Then
                erg = Me.m_ValidateName
            Else
                ' Example: a panel named pnlAddress with no explicit name reports Address.
                erg = MyBase.Name
                Dim i As Integer = 0
                While i < erg.Length AndAlso Char.IsLower(erg.Chars(i))
                    i += 1
                End While
                erg = erg.Substring(i)
            End If
            Return erg
        End Get
        Set(ByVal Value As String)
            Me.m_ValidateName = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the difference of the tab indexes, so 4 against 2 gives 2. Nothing, or an object
    ''' that is not IValidate, raises ArgumentException.
    ''' </summary>
    Public Overridable Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
        Dim erg As Integer
        If obj IsNot Nothing Then
            If TypeOf obj Is IValidate Then
                Dim val As IValidate = DirectCast(obj, IValidate)
                erg = Me.Index - val.Index
            Else
                Throw New ArgumentException("Typ " & obj.GetType.FullName & _
                                            " kann nicht mit " & Me.GetType.FullName & _
                                            " verglichen werden.")
            End If
        Else
            Throw New ArgumentException("Nothing kann nicht mit " & Me.GetType.FullName & _
                                            " verglichen werden.")
        End If
        Return erg
    End Function


    Public Overridable Function Validate(Optional ByVal showMessage As Boolean = True) As Boolean Implements Priderex.Control.IValidate.Validate
        ' The children are skipped, and True is returned, only when the panel is neither required
        ' nor visible.
        If Me.Required OrElse Me.Visible Then
            'die Kinder
            Dim arr As New ArrayList
            Dim c As Object
            For Each c In Me.Controls
                If TypeOf c Is IValidate Then
                    arr.Add(c)
                End If
            Next
            ' The children are sorted into tab order by CompareTo, and the first child that
            ' returns False ends the check with False.
            arr.Sort()
            Dim v As IValidate
            For Each v In arr
                If Not v.Validate(showMessage) Then
                    Return False
                End If
            Next
        End If
        Return True
    End Function

End Class
