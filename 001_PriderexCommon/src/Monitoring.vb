''' <summary>
''' Measures elapsed wall-clock time per name for nested, paired StartMethod/EndMethod calls and
''' adds it to a shared per-name total. StartMethod prints the name, creates a zero entry on first
''' use, suspends every Measure already on the stack, then pushes and starts a new one. EndMethod
''' pops the top Measure, adds its milliseconds to that name's total, and resumes the Measures still
''' on the stack. Time spent in a nested call therefore counts only for the inner name: if A runs 10
''' ms, calls B for 30 ms, then runs 5 ms more, A gets about 15 and B 30. Every EndMethod must
''' follow its own StartMethod, because an empty Stack throws on Pop. The Suspend and Resume flags
''' stop a Measure from being closed or reopened twice. All callers share the stack and the totals.
''' </summary>
Public Class Monitoring

    Private Shared m_Duration As New Hashtable
    Private Shared m_Stack As New Stack

    Public Shared Sub StartMethod(ByVal name As String)
        Console.WriteLine(name)

        If Not m_Duration.ContainsKey(name) Then
            m_Duration.Add(name, 0)
        End If

        'm: stoppen
        Dim MeasureItemLast As Measure
        For Each MeasureItemLast In m_Stack
            MeasureItemLast.Suspend()
        Next

        'm: starten
        Dim MeasureItemNew As Measure
        MeasureItemNew = New Measure(name)
        MeasureItemNew.StartCount()
        m_Stack.Push(MeasureItemNew)

    End Sub

    Public Shared Sub EndMethod()

        'm: pop
        Dim MeasureItem = CType(m_Stack.Pop, Measure)
        MeasureItem.EndCount()
        m_Duration(MeasureItem.Name) = CType(m_Duration(MeasureItem.Name), Integer) + MeasureItem.Duration

        'm: continue
        Dim MeasureItemLast As Measure
        For Each MeasureItemLast In m_Stack
            MeasureItemLast.Resume()
        Next

    End Sub

    Public Shared Sub Write()

        Dim m As IDictionaryEnumerator = m_Duration.GetEnumerator

        While m.MoveNext

            Dim obj As DictionaryEntry
            obj = m.Current

        End While

    End Sub

    Private Class Measure

        Private m_Name As String
        Private m_Counts As New Stack
        Private m_Duration As Double = 0
        Private m_Suspended As Boolean = False

        Public Sub New(ByVal name As String)
            Me.Name = name
        End Sub

        Public ReadOnly Property Duration() As Double
            Get
                Return m_Duration
            End Get
        End Property

        Public Property Name() As String
            Get
                Return m_Name
            End Get
            Set(ByVal value As String)
                m_Name = value
            End Set
        End Property

        Public Sub StartCount()

            Dim MeasureItem As New MeasureItem
            MeasureItem.StartTime = Now
            m_Counts.Push(MeasureItem)

        End Sub

        Public Sub Suspend()

            If Not m_Suspended Then
                EndCount()
                m_Suspended = True
            End If

        End Sub

        Public Sub [Resume]()

            If m_Suspended Then
                StartCount()
                m_Suspended = False
            End If

        End Sub

        Public Sub EndCount()

            Try

                Dim MeasureItem = CType(m_Counts.Pop, MeasureItem)
                MeasureItem.EndTime = Now
                m_Duration += MeasureItem.EndTime.Subtract(MeasureItem.StartTime).TotalMilliseconds

            Catch ex As Exception

            End Try

        End Sub

    End Class

    Private Structure MeasureItem

        Dim StartTime As Date
        Dim EndTime As Date
        Dim Duration As Double

    End Structure

End Class
