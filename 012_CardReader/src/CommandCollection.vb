''' <summary>
''' Maps each CommandListEnumeration entry to a fixed command byte array and to the destination that
''' CardTerminal and CardTerminal_ct8751 send with it. Both lookups are shared Select Case
''' properties over the same enum. A new command therefore needs a shared array, a case in Command
''' and a case in DefaultTarget, and a value missing from either throws. The class keeps no instance
''' state.
''' </summary>
Public Class CommandCollection

    ''' <summary>
    ''' Request passes this numeric value to the driver as dad, so ICC and CT must keep these
    ''' numbers.
    ''' </summary>
    Public Enum CommandDestination As Int32
        ICC = 0
        CT = 1
    End Enum

    ''' <summary>
    ''' Serves only as the key for Command and DefaultTarget; these numbers are never sent to the
    ''' driver.
    ''' </summary>
    Public Enum CommandListEnumeration As Int32
        ResetCT = 0
        InsertCard = 1
        RemoveCard = 2
        SelectKVK = 3
        SelectEGK = 4
        ReadKVK = 5
        ReadEGK1 = 6
        ReadEGK2 = 7
        RemoveData = 8

    End Enum

    ''' <summary>
    ''' These arrays are shared. Command returns the same instance, not a copy, so
    ''' CardTerminal.Request writes bytes 2 and 3 into a copy of its own.
    ''' </summary>
    Private Shared cmdReset() As Byte = New Byte() {&H20, &H11, &H0, &H0, &H0}
    Private Shared cmdInsert() As Byte = New Byte() {&H20, &H12, &H1, &H0, &H1, &H1}
    Private Shared cmdRemove() As Byte = New Byte() {&H20, &H15, &H1, &H0, &H1, &H1}
    Private Shared cmdSelectKVK() As Byte = New Byte() {&H0, &HA4, &H4, &H0, &H6, &HD2, &H76, &H0, &H0, &H1, &H1}
    Private Shared cmdSelectEGK() As Byte = New Byte() {&H0, &HA4, &H4, &HC, &H6, &HD2, &H76, &H0, &H0, &H1, &H2}
    Private Shared cmdReadKVK() As Byte = New Byte() {&H0, &HB0, &H0, &H0, &H0}
    Private Shared cmdReadEGK1() As Byte = New Byte() {&H0, &HB0, &H81, &H0, &H0, &H0, &H0}
    Private Shared cmdReadEGK2() As Byte = New Byte() {&H0, &HB0, &H82, &H0, &H0, &H0, &H0}
    Private Shared cmdRemoveData() As Byte = New Byte() {&H0, &HE, &H0, &H0}

    ''' <summary>
    ''' Friend constructor: outside the assembly the class is used only through its shared members.
    ''' </summary>
    Friend Sub New()
    End Sub

    ''' <summary>
    ''' Returns the stored array itself. An enum value without a case, such as an integer outside 0
    ''' to 8 cast to the enum, throws.
    ''' </summary>
    Public Shared ReadOnly Property Command(ByVal cmd As CommandListEnumeration) As Byte()
        'Exception auslösen falls nicht implementiert!!!
        Get
            Select Case cmd
                Case CommandListEnumeration.InsertCard : Return cmdInsert
                Case CommandListEnumeration.ReadEGK1 : Return cmdReadEGK1
                Case CommandListEnumeration.ReadEGK2 : Return cmdReadEGK2
                Case CommandListEnumeration.ReadKVK : Return cmdReadKVK
                Case CommandListEnumeration.RemoveCard : Return cmdRemove
                Case CommandListEnumeration.ResetCT : Return cmdReset
                Case CommandListEnumeration.SelectEGK : Return cmdSelectEGK
                Case CommandListEnumeration.SelectKVK : Return cmdSelectKVK
                Case CommandListEnumeration.RemoveData : Return cmdRemoveData
                Case Else : Throw New Exception("Nicht implementiert: DefaultTarget." + cmd.ToString)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' InsertCard, RemoveCard and ResetCT go to CT; every other listed command goes to ICC.
    ''' </summary>
    Public Shared ReadOnly Property DefaultTarget(ByVal cmd As CommandListEnumeration) As CommandDestination
        Get
            Select Case cmd
                Case CommandListEnumeration.InsertCard : Return CommandDestination.CT
                Case CommandListEnumeration.ReadEGK1 : Return CommandDestination.ICC

                Case CommandListEnumeration.ReadEGK2 : Return CommandDestination.ICC
                Case CommandListEnumeration.ReadKVK : Return CommandDestination.ICC
                Case CommandListEnumeration.RemoveCard : Return CommandDestination.CT
                Case CommandListEnumeration.ResetCT : Return CommandDestination.CT
                Case CommandListEnumeration.SelectEGK : Return CommandDestination.ICC
                Case CommandListEnumeration.SelectKVK : Return CommandDestination.ICC
                Case CommandListEnumeration.RemoveData : Return CommandDestination.ICC
                Case Else : Throw New Exception("Nicht implementiert: DefaultTarget." + cmd.ToString)
            End Select
        End Get
    End Property
End Class
