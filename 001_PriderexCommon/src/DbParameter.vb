' Holds a provider-neutral command parameter with a typed value and builds an OleDb or SqlClient
' parameter from it on demand. Values come in either as text through Value, which DbTypeFunctions
' parses according to DbType, or as objects through ValueObject. ValueObject is what
' IDataParameter.Value exposes, and it can set DbType from the value's runtime type.
' GetNativeParameter and the shared Clone both resolve DataProvider.Automatic through
' DbConnection.Provider and copy the common parameter fields. GetNativeParameter also lets
' BinaryImage or BinaryText choose a long binary or long text column type.
#Region " Imports "
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.ComponentModel
#End Region

#Region " DbParameter "
<DesignTimeVisible(False), TypeConverter("DbParameterConverter")> _
Public NotInheritable Class DbParameter
    Inherits Component
    Implements IDbDataParameter

#Region " Private "
    ''' <summary>
    ''' Text is assumed until a constructor or caller chooses another type, and Value parses and
    ''' formats according to this field.
    ''' </summary>
    Private m_DbType As DbType = DbType.AnsiString
    Private m_Direction As ParameterDirection = ParameterDirection.Input
    Private m_IsNullable As Boolean
    Private m_ParameterName As String
    Private m_SourceColumn As String
    Private m_SourceVersion As DataRowVersion = DataRowVersion.Default
    ''' <summary>
    ''' Starts as DBNull, so Value reports Nothing and ValueObject reports DBNull until something is
    ''' assigned.
    ''' </summary>
    Private m_Value As Object = DBNull.Value
    Private m_Precision As Byte
    Private m_Scale As Byte
    Private m_Size As Integer
    ''' <summary>
    ''' Both flags only matter in GetNativeParameter, where BinaryImage takes precedence over
    ''' BinaryText; BinaryImage also makes ValueObject store non-null values as a Byte array.
    ''' </summary>
    Private m_BinaryImage As Boolean = False
    Private m_BinaryText As Boolean = False
#End Region

#Region " Constructors "

    Public Sub New()
    End Sub

    Public Sub New(ByVal parameterName As String, ByVal type As Type)
        Me.ParameterName = parameterName
        DbType = DbTypeFunctions.GetDbType(type)
    End Sub

    ''' <summary>
    ''' Value here is the text property, so the argument is assigned in its string form; with DbType
    ''' Object, ParseDbType hands that text back unchanged and DbType stays Object.
    ''' </summary>
    Public Sub New(ByVal parameterName As String, ByVal value As Object)
        Me.ParameterName = parameterName
        DbType = DbType.Object
        Me.Value = value
    End Sub

    ''' <summary>
    ''' The value passes through the text property: with an Int32 type, 5 becomes "5" and is parsed
    ''' back to the Int32 5, while text that does not parse leaves DBNull.
    ''' </summary>
    Public Sub New(ByVal parameterName As String, ByVal type As Type, ByVal value As Object)
        Me.ParameterName = parameterName
        DbType = DbTypeFunctions.GetDbType(type)
        Me.Value = value
    End Sub

    Public Sub New(ByVal parameterName As String, ByVal type As Type, ByVal direction As ParameterDirection)
        Me.ParameterName = parameterName
        DbType = DbTypeFunctions.GetDbType(type)
        Me.Direction = direction
    End Sub

    Public Sub New(ByVal parameterName As String, ByVal type As Type, ByVal direction As ParameterDirection, ByVal size As Integer)
        Me.ParameterName = parameterName
        DbType = DbTypeFunctions.GetDbType(type)
        Me.Direction = direction
        Me.Size = size
    End Sub

#End Region

#Region " Properties "

    Property DbType() As DbType Implements IDbDataParameter.DbType
        Get
            Return m_DbType
        End Get
        Set(ByVal Value As DbType)
            m_DbType = Value
        End Set
    End Property

    Property Direction() As ParameterDirection Implements IDbDataParameter.Direction
        Get
            Return m_Direction
        End Get
        Set(ByVal Value As ParameterDirection)
            m_Direction = Value
        End Set
    End Property

    ReadOnly Property IsNullable() As Boolean Implements IDbDataParameter.IsNullable
        Get
            Return m_IsNullable
        End Get
    End Property

    Property ParameterName() As String Implements IDbDataParameter.ParameterName
        Get
            Return m_ParameterName
        End Get
        Set(ByVal Value As String)
            m_ParameterName = Value
        End Set
    End Property

    Property SourceColumn() As String Implements IDbDataParameter.SourceColumn
        Get
            Return m_SourceColumn
        End Get
        Set(ByVal Value As String)
            m_SourceColumn = Value
        End Set
    End Property

    Property SourceVersion() As DataRowVersion Implements IDbDataParameter.SourceVersion
        Get
            Return m_SourceVersion
        End Get
        Set(ByVal Value As DataRowVersion)
            m_SourceVersion = Value
        End Set
    End Property

    ''' <summary>
    ''' Text view of the value: formatting goes through DbTypeFunctions.DbTypeToString, and any
    ''' formatting failure yields Nothing rather than an exception.
    ''' </summary>
    <DefaultValue(CType(Nothing, String))> _
    Property Value() As String
        Get
            If m_Value Is Nothing OrElse m_Value Is DBNull.Value Then Return Nothing
            Try
                Return DbTypeFunctions.DbTypeToString(DbType, m_Value)
            Catch
            End Try
            Return Nothing
        End Get
        Set(ByVal Value As String)
            If Value IsNot Nothing Then
                Value = Value.TrimEnd()
                ' After TrimEnd, only the empty string satisfies this comparison, so blank or
                ' whitespace-only input stores DBNull.
                If Value <= "" Then
                    m_Value = DBNull.Value
                    Return
                End If
                ' Parse errors are swallowed: with DbType Int32, "12a" stores DBNull instead of
                ' throwing.
                Try
                    m_Value = DbTypeFunctions.ParseDbType(DbType, Value)
                Catch
                    m_Value = DBNull.Value
                End Try
            Else
                m_Value = DBNull.Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Object view used by IDataParameter.Value; a stored Nothing is reported as DBNull.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DefaultValue(GetType(Object), "")> _
    Public Property ValueObject() As Object Implements IDataParameter.Value
        Get
            If m_Value IsNot Nothing Then
                Return m_Value
            Else
                Return DBNull.Value
            End If
        End Get
        Set(ByVal Value As Object)
            m_Value = Value
            ' The date handling uses DbType as it was before this assignment, so a date set while
            ' DbType is still Object is stored unchanged and only then gives DbType DateTime.
            Select Case DbType
                Case DbType.Date, DbType.DateTime, DbType.Time
                    If Value IsNot Nothing AndAlso TypeOf Value Is DateTime Then
                        ' The default DateTime (year 1, midnight) counts as no value: Nothing is
                        ' stored and the getter returns DBNull.
                        If CDate(Value) = CDate(Nothing) Then
                            m_Value = Nothing
                        Else
                            ' Years below 100 are shifted by 1752 with month, day and time kept,
                            ' so 0050-03-01 14:30 becomes 1802-03-01 14:30.
                            If CDate(Value).Year < 100 Then
                                m_Value = New DateTime(1752 + CDate(Value).Year, CDate(Value).Month, CDate(Value).Day).Add(CDate(Value).TimeOfDay)
                            End If
                        End If
                    End If
                Case Else
                    ' With BinaryImage set, a non-null value must be a Byte array, or the cast
                    ' throws.
                    If m_Value IsNot Nothing AndAlso m_Value IsNot DBNull.Value AndAlso BinaryImage Then
                        m_Value = CType(Value, Byte())
                    End If
            End Select
            ' A parameter built without a type learns it from the first non-null value: an Int32
            ' sets DbType.Int32, while types GetDbType does not know keep Object.
            If Value IsNot Nothing AndAlso DbType = DbType.Object Then
                Dim type As Type = Value.GetType()
                DbType = DbTypeFunctions.GetDbType(type)
            End If
        End Set
    End Property

    Property Precision() As Byte Implements IDbDataParameter.Precision
        Get
            Return m_Precision
        End Get
        Set(ByVal Value As Byte)
            m_Precision = Value
        End Set
    End Property

    Property Scale() As Byte Implements IDbDataParameter.Scale
        Get
            Return m_Scale
        End Get
        Set(ByVal Value As Byte)
            m_Scale = Value
        End Set
    End Property

    Property Size() As Integer Implements IDbDataParameter.Size
        Get
            Return m_Size
        End Get
        Set(ByVal Value As Integer)
            m_Size = Value
        End Set
    End Property

    <DefaultValue(GetType(Boolean), "False")> _
    Property BinaryImage() As Boolean
        Get
            Return m_BinaryImage
        End Get
        Set(ByVal Value As Boolean)
            m_BinaryImage = Value
        End Set
    End Property

    <DefaultValue(GetType(Boolean), "False")> _
    Property BinaryText() As Boolean
        Get
            Return m_BinaryText
        End Get
        Set(ByVal Value As Boolean)
            m_BinaryText = Value
        End Set
    End Property

#End Region

#Region " Shared Methods "

    ''' <summary>
    ''' Builds a native OleDb or SqlClient parameter from any IDbDataParameter; for a DbParameter
    ''' source the Value read through the interface is ValueObject, so the typed value is copied
    ''' rather than its text.
    ''' </summary>
    Public Shared Function Clone(ByVal parameter As IDbDataParameter, ByVal provider As DataProvider) As IDbDataParameter
        ' Automatic defers to the provider configured on DbConnection; any provider other than
        ' OleDb or SqlClient throws.
        If provider = DataProvider.Automatic Then provider = DbConnection.Provider

        Dim p As IDbDataParameter
        Select Case provider
            Case DataProvider.OleDb
                p = New OleDbParameter
            Case DataProvider.SqlClient
                p = New SqlParameter
            Case Else
                Throw New Exception("Provider not supported.")
        End Select

        p.DbType = parameter.DbType
        p.Direction = parameter.Direction
        p.ParameterName = parameter.ParameterName
        p.SourceColumn = parameter.SourceColumn
        p.SourceVersion = parameter.SourceVersion
        p.Value = parameter.Value
        p.Precision = parameter.Precision
        p.Scale = parameter.Scale
        p.Size = parameter.Size

        Return p
    End Function

#End Region

#Region " Methods "

    ''' <summary>
    ''' Creates the provider parameter a command executes with; BinaryImage maps to LongVarBinary or
    ''' Image and BinaryText to LongVarChar or Text in place of DbType, and otherwise DbType is
    ''' copied.
    ''' </summary>
    Public Function GetNativeParameter(ByVal provider As DataProvider) As IDbDataParameter
        If provider = DataProvider.Automatic Then provider = DbConnection.Provider

        Dim p As IDbDataParameter
        Select Case provider
            Case DataProvider.OleDb
                p = New OleDbParameter
                If BinaryImage Then
                    CType(p, OleDbParameter).OleDbType = OleDbType.LongVarBinary
                ElseIf BinaryText Then
                    CType(p, OleDbParameter).OleDbType = OleDbType.LongVarChar
                Else
                    p.DbType = DbType
                End If
            Case DataProvider.SqlClient
                p = New SqlParameter
                If BinaryImage Then
                    CType(p, SqlParameter).SqlDbType = SqlDbType.Image
                ElseIf BinaryText Then
                    CType(p, SqlParameter).SqlDbType = SqlDbType.Text
                Else
                    p.DbType = DbType
                End If
            Case Else
                Throw New Exception("Provider not supported.")
        End Select

        p.Direction = Direction
        p.ParameterName = ParameterName
        p.SourceColumn = SourceColumn
        p.SourceVersion = SourceVersion
        ' This is the text Value, so the native parameter receives the string form, or Nothing
        ' when the value is empty or unconvertible; a Guid goes as itself, as SqlClient converts
        ' no text to a Guid.
        p.Value = If(DbType = DbType.Guid, ValueObject, Value)
        p.Precision = Precision
        p.Scale = Scale
        p.Size = Size

        Return p
    End Function

#End Region

End Class
#End Region
