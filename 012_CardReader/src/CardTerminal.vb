' Drives a card terminal through a driver DLL loaded at run time. The constructor loads the
' library by path. Each driver call then looks up the export CT_init, CT_close or CT_data by name
' and invokes it through a matching delegate. InitReader and CloseReader pass the Ctn and Port
' properties straight to the driver, so both must be set before InitReader. Request sends a
' command from CommandCollection or raw bytes, re-sends it while the reply ends in 61 00, and
' joins the fragments into one array with MergeData.
Imports System.Runtime.InteropServices

Public Class CardTerminal

    ''' <summary>
    ''' Handle returned by LoadLibrary in the constructor and used by every GetProcAddress lookup;
    ''' it is zero when the library could not be loaded.
    ''' </summary>
    Private ModuleHandle As IntPtr

    Private Declare Auto Function LoadLibrary Lib "kernel32" (ByVal LibFilePath As String) As IntPtr

    Private Declare Function GetProcAddress Lib "kernel32" (ByVal ModuleHandle As IntPtr, ByVal ProcName As String) As IntPtr

    <DllImport("kernel32", charset:=CharSet.Ansi, exactspelling:=True, SetLastError:=True)> _
    Private Shared Function FreeLibrary(ByVal ModuleHandle As IntPtr) As Int32
    End Function


    ''' <summary>
    ''' Delegate shapes for the three driver exports; GetDelegateForFunctionPointer needs them to
    ''' make an export address callable, so their parameters must match the exports.
    ''' </summary>
    Private Delegate Function Init(ByVal ctn As Int32, ByVal port As Int32) As Byte
    Private Delegate Function [Close](ByVal ctn As Int32) As Byte
    Private Delegate Function Data(ByVal ctn As Int32, ByRef dad As Int32, ByRef sad As Int32, ByVal lenc As Int32, ByVal cmd As Byte(), ByRef lenr As Int32, ByVal resp As Byte()) As Byte

    Enum enMode
        Mobil = 0
        Stationaer = 1
    End Enum

    Private Declare Sub copymemory Lib "kernel32" _
                      Alias "RtlMoveMemory" _
                     (ByVal hpvDest As Int32, ByVal hpvSource As Int32, _
                          ByVal cbCopy As Int32)

    Private _Modus As enMode = enMode.Stationaer
    Private _ctn As Int32 = 0
    Private _port As Int32 = 0

    Public Property Modus() As enMode
        Get
            Return Me._Modus
        End Get
        Set(ByVal Value As enMode)
            Me._Modus = Value
        End Set
    End Property

    Public Property Port() As Int32
        Get
            Return Me._port
        End Get
        Set(ByVal Value As Int32)
            Me._port = Value
        End Set
    End Property

    Public Property Ctn() As Int32
        Get
            Return Me._ctn
        End Get
        Set(ByVal Value As Int32)
            Me._ctn = Value
        End Set
    End Property

    Public Sub New(ByVal fileName As String)
        ModuleHandle = LoadLibrary(fileName)
    End Sub

    ''' <summary>
    ''' Resolves CT_init again on every call instead of keeping the address, and calls it through
    ''' DynamicInvoke; the driver's byte comes back boxed and is converted on return.
    ''' </summary>
    Private Function CT_Init(ByVal ctn As Int32, ByVal port As Int32) As Byte
        Dim lpProcAdress As IntPtr, result As Object
        lpProcAdress = GetProcAddress(ModuleHandle, "CT_init")
        result = Marshal.GetDelegateForFunctionPointer(lpProcAdress, GetType(Init)).DynamicInvoke(New Object() {ctn, port})
        Return result
    End Function

    Private Function CT_close(ByVal ctn As Int32) As Byte
        Dim lpProcAdress As IntPtr, result As Object
        lpProcAdress = GetProcAddress(ModuleHandle, "CT_close")
        result = Marshal.GetDelegateForFunctionPointer(lpProcAdress, GetType([Close])).DynamicInvoke(New Object() {ctn})
        Return result
    End Function

    Private Function CT_data(ByVal ctn As Int32, ByRef dad As Int32, ByRef sad As Int32, ByVal lenc As Int32, ByRef cmd() As Byte, ByRef lenr As Int32, ByRef resp() As Byte) As Byte
        Dim lpProcAdress As IntPtr = GetProcAddress(ModuleHandle, "CT_data")
        ' DynamicInvoke stores ByRef results in this argument array, not in the local variables,
        ' which is why lenr is read back from params(5) afterwards; dad and sad are not read back.
        Dim params() As Object = {ctn, dad, sad, lenc, cmd, lenr, resp}
        Dim result As Object
        result = Marshal.GetDelegateForFunctionPointer(lpProcAdress, GetType(Data)).DynamicInvoke(params)
        lenr = params(5)
        Return result
    End Function

    Function VarPtr(ByVal e As Object) As Integer
        Dim gch As GCHandle = GCHandle.Alloc(e, GCHandleType.Pinned)
        Dim pObj As Integer = gch.AddrOfPinnedObject.ToInt32
        gch.Free()
        VarPtr = pObj
    End Function

    ''' <summary>
    ''' Throws while Port is still 0; otherwise returns the CT_init result unchanged and leaves the
    ''' check to the caller, whereas Request treats any nonzero driver result as failure.
    ''' </summary>
    Public Function InitReader() As Int32
        Dim result As Int32
        If Me.Port = 0 Then
            Throw New Exception("Es ist ein Fehler beim Initialisieren des Kartenlesers aufgetreten: Kein Port angegeben.")
        End If

        result = CT_Init(_ctn, Me.Port)
        Return result
    End Function

    ''' <summary>
    ''' Returns the CT_close result without checking it.
    ''' </summary>
    Public Function CloseReader() As Int32
        Return CT_close(Me._ctn)
    End Function

    ''' <summary>
    ''' Looks up the command bytes and their default destination in CommandCollection, so the shared
    ''' array is passed on and copied only inside the loop.
    ''' </summary>
    Public Function Request(ByVal cmd As CardReader.CommandCollection.CommandListEnumeration) As Byte()
        Return Request(CommandCollection.Command(cmd), CommandCollection.DefaultTarget(cmd))
    End Function

    ''' <summary>
    ''' Returns the whole reply, ending in the final status word only, or an empty array when the
    ''' first CT_data call fails. Example: a first reply of 200 data bytes plus 61 00 is 202 bytes.
    ''' The second pass sends 0 and 200 in bytes 2 and 3, drops that 61 00 and appends the next
    ''' fragment, whose own last two bytes decide whether to go on.
    ''' </summary>
    Public Function Request(ByVal cmd As Byte(), ByVal dest As CardReader.CommandCollection.CommandDestination) As Byte()

        Dim result() As Byte = Nothing
        Dim lastReturnLength As Int32 = 0
        Do
            ' VB bounds are inclusive, so this buffer has 2049 elements, of which lr offers the
            ' driver 2048. Both are made afresh on every pass, as the driver sets lr to the length
            ' it returned.
            Dim rsp(2048) As Byte
            Dim lr As Int32 = 2048

            ' From the second pass on, bytes 2 and 3 of cmd get the count of data bytes received
            ' so far, without the status word 61 00, high byte then low byte (300 gives 1 and 44).
            ' They are written into a copy, as CommandCollection hands out shared arrays.
            If result IsNot Nothing Then
                cmd = cmd.Clone
                cmd(2) = (result.Length - 2) \ 256
                cmd(3) = ((result.Length - 2) Mod 256)
            End If
            Dim ret As Int32
            ' dest is passed as dad and the fixed value 2 as sad; cmd.Length tells the driver how
            ' many command bytes to send.
            ret = CT_data(_ctn, dest, 2, cmd.Length, cmd, lr, rsp)

            'Daten defragmentieren
            If ret <> 0 Then
                ' When the driver returns nonzero, this pass adds no bytes, and a further pass ends
                ' with the reply so far, whose status word is still 61 00.
                If result IsNot Nothing Then Exit Do
                rsp = New Byte() {}
            Else
                ' Cuts the buffer to the lr bytes the driver reported; with lr at 0 this gives an
                ' empty array.
                ReDim Preserve rsp(lr - 1)
                ' The next fragment takes the place of the status word 61 00 of the reply so far.
                If result IsNot Nothing Then ReDim Preserve result(result.Length - 3)
            End If
            ' On the first pass result is Nothing, so MergeData only copies rsp.
            result = MergeData(result, rsp)

            If result.Length > 0 Then
                ' The last two bytes form the status word, high byte first; an empty result gives
                ' 0, which ends the loop.
                lastReturnLength = result(result.Length - 2) * 256 + result(result.Length - 1)
            Else
                lastReturnLength = 0
            End If
        Loop While lastReturnLength = &H6100
        Return result
    End Function

    ''' <summary>
    ''' Returns array1 with array2 appended, allocating when array1 is Nothing. ReDim Preserve makes
    ''' a new, larger array, so callers must use the returned reference. array2 must not be Nothing.
    ''' Example: 3 bytes plus 2 gives 5, with array2 at indexes 3 and 4.
    ''' </summary>
    Private Function MergeData(ByVal array1() As Byte, ByVal array2() As Byte) As Byte()
        Dim counter2 As Int32

        If array1 Is Nothing Then
            ReDim array1(array2.Length - 1)
            counter2 = 0
        Else
            counter2 = array1.Length
            ReDim Preserve array1(array1.Length + array2.Length - 1)
        End If

        For i As Int32 = 0 To array2.Length - 1
            array1(i + counter2) = array2(i)
        Next

        Return array1

    End Function

End Class
