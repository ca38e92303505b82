''' <summary>
''' Process-wide cache of DataSet objects keyed by name, with a per-user "has changes" flag and
''' per-key change callbacks. Set stores a data set and clears the writer's flag. It then raises the
''' flag of every other user tracked for that key and invokes the key's handlers. Get returns the
''' cached set and, for a non-empty user, records whether that user now holds it. Replacing an
''' existing set calls FlushMemory, which acts only when AutoFlush is on.
''' </summary>
Public Class DataSetFactory

#Region " Declarations "

    ''' <summary>
    ''' Flag keys are built as key &amp; ";" &amp; user, and Set splits them at the first separator
    ''' to recover the data set key.
    ''' </summary>
    Private Const C_SEPARATOR = ";"

    Public Delegate Sub DataSetFactoryChangeHandler()

    Private Shared m_AutoFlush As Boolean = False
    Private Shared m_Factory As Collections.Hashtable = New Collections.Hashtable()
    ''' <summary>
    ''' Cleared for good the first time the working-set call throws, so later flushes skip it.
    ''' </summary>
    Private Shared m_FakeSize As Boolean = True
    Private Shared m_Handler As Collections.Hashtable = New Collections.Hashtable()
    ''' <summary>
    ''' Maps "key;user" to a Boolean, where False means that user holds the current data set.
    ''' </summary>
    Private Shared m_HasChanges As Collections.Hashtable = New Collections.Hashtable

#End Region

#Region " Properties "

    Public Shared Property AutoFlush() As Boolean
        Get
            Return m_AutoFlush
        End Get
        Set(ByVal value As Boolean)
            m_AutoFlush = value
        End Set
    End Property

#End Region

#Region " API Declarations "

    Private Declare Function SetProcessWorkingSetSize Lib "kernel32.dll" (ByVal Process As IntPtr, ByVal MinimumWorkingSetSize As Int32, ByVal MaximumWorkingSetSize As Int32) As Int32

#End Region

#Region " Methods "

    ''' <summary>
    ''' The same handler may be added twice and is then invoked twice per Set.
    ''' </summary>
    Public Shared Sub [AddHandler](ByVal key As String, ByVal handler As DataSetFactoryChangeHandler)

        If m_Handler.Contains(key) Then

            Dim myHandlers As ArrayList = DirectCast(m_Handler(key), ArrayList)
            myHandlers.Add(handler)

        Else

            Dim myHandlers As ArrayList = New ArrayList()
            myHandlers.Add(handler)

            m_Handler.Add(key, myHandlers)

        End If

    End Sub

    Public Shared Sub FlushMemory()

        If AutoFlush Then
            Try

                System.GC.Collect()
                System.GC.WaitForPendingFinalizers()

                If m_FakeSize Then
                    Try ' On Mono, this call may raise a PlatformNotSupportedException exception...
                        Dim myProcess As Process = Process.GetCurrentProcess
                        ' Reassigning the current value runs the property setter, which reapplies
                        ' the working-set limits after the collection.
                        myProcess.MaxWorkingSet = myProcess.MaxWorkingSet
                    Catch ex As Exception
                        m_FakeSize = False
                    End Try
                End If

            Catch : End Try
        End If

    End Sub

    Public Shared Function [Get](ByVal key As String, Optional user As String = "") As DataSet

        Dim result As DataSet = DirectCast(m_Factory(key), DataSet)

        If user > "" Then

            ' A missing key leaves the flag True, so HasChanges keeps reporting that this user
            ' still needs to load.
            Dim hasChanges As Boolean = result IsNot Nothing

            Dim K As String = key & C_SEPARATOR & user

            If m_HasChanges.Contains(K) = False Then
                m_HasChanges.Add(K, Not hasChanges)
            Else
                m_HasChanges.Item(K) = Not hasChanges
            End If

        End If

        Return result

    End Function

    Public Shared Function HasChanges(ByVal key As String, ByVal user As String) As Boolean

        ' A pair never recorded counts as changed, so a new user is told to load.
        Return m_HasChanges.ContainsKey(key & C_SEPARATOR & user) = False OrElse CBool(m_HasChanges(key & C_SEPARATOR & user))

    End Function

    Public Shared Sub [RemoveHandler](ByVal key As String, ByVal handler As DataSetFactoryChangeHandler)

        If m_Handler.Contains(key) Then
            Dim myHandlers As ArrayList = DirectCast(m_Handler(key), ArrayList)
            ' ArrayList.Remove drops only the first matching delegate.
            myHandlers.Remove(handler)
        End If

    End Sub

    Public Shared Sub [Set](ByVal key As String, ByVal user As String, ByVal ds As DataSet)

        ' Only a replacement flushes memory, once the old DataSet is unreferenced.
        If m_Factory.Contains(key) = False Then
            m_Factory.Add(key, ds)
        Else
            m_Factory.Item(key) = ds
            FlushMemory()
        End If

        Dim theKey As String = key & C_SEPARATOR & user

        If m_HasChanges.Contains(theKey) = False Then
            m_HasChanges.Add(theKey, False)
        Else
            m_HasChanges.Item(theKey) = False
        End If

        ' Keys are gathered first because a Hashtable cannot be modified while it is being
        ' enumerated.
        Dim theChanges As ArrayList = New ArrayList

        For Each item As DictionaryEntry In m_HasChanges

            Dim theItem As String = CType(item.Key, String)
            Dim theUser As String = theItem.Substring(theItem.IndexOf(C_SEPARATOR) + 1)
            theItem = theItem.Substring(0, theItem.IndexOf(C_SEPARATOR))

            ' Example: Set("Orders","ann") while "Orders;bob" is False makes bob's flag True and
            ' leaves ann's False.
            If theItem = key AndAlso theUser <> user AndAlso CType(item.Value, Boolean) = False Then
                theChanges.Add(item.Key)
            End If

        Next

        For Each item As Object In theChanges
            m_HasChanges.Item(item) = True
        Next

        theChanges = Nothing

        If m_Handler.ContainsKey(key) Then

            Dim myHandlers As ArrayList = DirectCast(m_Handler(key), ArrayList)

            ' Handlers run synchronously in registration order, after all flags are updated.
            For Each handler As DataSetFactoryChangeHandler In myHandlers
                handler.Invoke()
            Next

        End If

    End Sub

#End Region

End Class
