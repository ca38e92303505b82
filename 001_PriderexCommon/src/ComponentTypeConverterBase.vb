''' <summary>
''' Type converter that lets a property point to another component in the same design container by
''' that component's site name. GetStandardValues lists the names of the components whose type is
''' exactly Type, and only those names are allowed. ConvertFrom maps a chosen name back to its
''' component. Derived classes supply Type. The conversion and listing overrides catch exceptions,
''' show the message in a box and return False or Nothing instead.
''' </summary>
Public MustInherit Class ComponentTypeConverterBase
    Inherits System.ComponentModel.TypeConverter

    ''' <summary>
    ''' Matching compares GetType with Is, so components of a derived type are not offered.
    ''' </summary>
    Protected MustOverride ReadOnly Property Type() As Type

    Public Overrides Function CanConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal sourceType As System.Type) As Boolean
        Dim result As Boolean
        Try
            If sourceType Is GetType(String) Then
                result = True
            Else
                result = MyBase.CanConvertFrom(context, sourceType)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Return result
    End Function
    Public Overrides Function ConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object
        Dim result As Object = Nothing
        Try

            ' Only a non-empty string is looked up. The first component of type Type whose site
            ' name matches is returned. Any other value, including a name with no match, goes to
            ' the base converter.
            If Not value Is Nothing AndAlso value.GetType Is GetType(String) AndAlso CStr(value) > "" Then
                For Each komponente As ComponentModel.Component In context.Container.Components
                    If komponente.GetType Is Me.Type AndAlso komponente.Site.Name = CStr(value) Then
                        Return komponente
                    End If
                Next
            End If


            result = MyBase.ConvertFrom(context, culture, value)

        Catch ex As Exception
            ' An exception from the lookup or from the base conversion is shown and Nothing is
            ' returned.
            MsgBox(ex.ToString)
        End Try
        Return result
    End Function

    Public Overrides Function CanConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal destinationType As System.Type) As Boolean
        Dim result As Boolean = False
        Try
            result = MyBase.CanConvertTo(context, destinationType)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Return result
    End Function
    Public Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
        Dim result As Object = Nothing
        Try
            result = MyBase.ConvertTo(context, culture, value, destinationType)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Return result
    End Function

    Public Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
        Try
            Dim liste As New ArrayList
            ' A context without a container throws here; the message is shown and Nothing is
            ' returned.
            For Each komponente As ComponentModel.Component In context.Container.Components
                If komponente.GetType Is Me.Type Then
                    liste.Add(komponente.Site.Name)
                End If
            Next
            Return New System.ComponentModel.TypeConverter.StandardValuesCollection(liste)
        Catch ex As Exception
            MsgBox(ex.Message)
            Return Nothing
        End Try
    End Function
    Public Overrides Function GetStandardValuesExclusive(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        ' Exclusive values make a property grid offer only these names in its drop-down list.
        Return True
    End Function
    Public Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        Return True
    End Function

End Class
