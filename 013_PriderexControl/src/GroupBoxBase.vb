''' <summary>
''' A group box that takes part in validation through IValidate. Validate collects the child
''' controls that implement IValidate, sorts them into tab order through their CompareTo, and checks
''' them one by one, stopping at the first failure. ValidateName gives the label used for the box:
''' the set name, or the control name without its leading lowercase prefix.
''' </summary>
Public Class GroupBoxBase

#Region " Base Class "

    Inherits Janus.Windows.EditControls.UIGroupBox

    Implements IValidate, IComparable

    Public Sub New()
        MyBase.New()
    End Sub

#End Region

#Region " Class Data "

    Private m_Hidden As Boolean
    ''' <summary>
    ''' New boxes are required unless the designer sets this to False.
    ''' </summary>
    Private m_Required As Boolean = True
    Private m_ValidateName As String

#End Region

#Region " Class Interface "

    <ComponentModel.DefaultValue(GetType(Boolean), "False")>
    Public Overridable Property Hidden As Boolean Implements IValidate.Hidden
        Get
            Return m_Hidden
        End Get
        Set(value As Boolean)
            m_Hidden = value
        End Set
    End Property

    <ComponentModel.DefaultValue(GetType(Boolean), "True")>
    Public Overridable Property Required As Boolean Implements IValidate.Required
        Get
            Return m_Required
        End Get
        Set(value As Boolean)
            m_Required = value
        End Set
    End Property

    <ComponentModel.Browsable(False)>
    Public Overridable ReadOnly Property Index() As Integer Implements IValidate.Index
        Get
            ' Validation order follows the tab index.
            Return MyBase.TabIndex
        End Get
    End Property

    <ComponentModel.DefaultValue(CStr(Nothing))>
    Public Overridable Property ValidateName() As String Implements IValidate.Name
        Get
            If m_ValidateName > "" Then
                Return m_ValidateName
            Else
                ' Example: "grpAdresse" gives "Adresse"; a name in lowercase only gives "".
                Dim baseName As String = MyBase.Name
                Dim i As Integer = 0
                While i < baseName.Length AndAlso Char.IsLower(baseName.Chars(i))
                    i += 1
                End While
                baseName = baseName.Substring(i)
                Return baseName
            End If
        End Get
        Set(value As String)
            m_ValidateName = value
        End Set
    End Property

    Public Overridable Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
        If obj Is Nothing Then
            Throw New ArgumentException("Nothing kann nicht mit " & MyBase.GetType().FullName & " verglichen werden.")
        End If
        If Not TypeOf obj Is IValidate Then
            Throw New ArgumentException("Typ " & obj.GetType().FullName & " kann nicht mit " & MyBase.GetType().FullName & " verglichen werden.")
        End If
        Dim other As IValidate = CType(obj, IValidate)
        ' The difference of the tab indexes: 3 compared with 5 gives -2, so the lower tab index
        ' sorts first.
        Return Index - other.Index
    End Function

    Public Overridable Function Validate(Optional showMessage As Boolean = True) As Boolean Implements IValidate.Validate
        ' A box that is neither required nor visible passes without checking its children.
        If Not Required AndAlso Not Visible Then Return True
        Dim members As ArrayList = New ArrayList
        For Each object1 As Object In Controls
            If TypeOf object1 Is IValidate Then
                members.Add(object1)
            End If
        Next
        ' Sorting relies on each collected control's IComparable implementation, such as this
        ' class's CompareTo by tab index.
        members.Sort()
        For Each item As IValidate In members
            ' The first failing child ends validation; later children are not checked.
            If Not item.Validate(showMessage) Then Return False
        Next
        Return True
    End Function

#End Region


End Class
