' Names DbSetting as the component type for the inherited ComponentTypeConverterBase behaviour.
Option Explicit On
Option Strict On

Imports Priderex.Common

''' <summary>
''' Summary of DbSettingConverter.
''' </summary>
Public Class DbSettingConverter
    Inherits ComponentTypeConverterBase

    Protected Overrides ReadOnly Property Type() As System.Type
        Get
            Return GetType(DbSetting)
        End Get
    End Property
End Class
