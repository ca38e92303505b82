' Imports per-tariff numbers for services into the database through the stored procedure
' PRC_INSERT_TARIF_LEISTUNG. Import reads the active mandants, asks the XML interface DLL for each
' mandant's entries for one service, resolves each entry's tariff short name to a TAR_ID, and
' inserts one row per entry. Insert writes a single number directly, and MapBlanko runs Import for
' every active blanko service. The four shared commands are built on first use and then reused by
' every call, so parameter values set by one call stay on the command until the next call
' overwrites them.
Imports Priderex.Common

''' <summary>
''' Zusammenfassung für DbTarifLeistung.
''' </summary>
Public Class DbTarifLeistung
    ''' <summary>
    ''' Shared cache fields, filled lazily by the matching read-only properties below and never
    ''' reset afterwards.
    ''' </summary>
    Private Shared m_InsertCommand As DbCommand = Nothing
    Private Shared m_MandantFillCommand As DbCommand = Nothing
    Private Shared m_SelectBlankoLeistungenCommand As DbCommand = Nothing
    Private Shared m_SelectTarifCommand As DbCommand = Nothing

    Public Sub New()
    End Sub

    Private Shared ReadOnly Property InsertCommand() As DbCommand
        Get
            If m_InsertCommand Is Nothing Then
                ' HasResult is False because the procedure is only executed and no result set is
                ' read back.
                m_InsertCommand = New DbCommand(CommandType.StoredProcedure, "PRC_INSERT_TARIF_LEISTUNG")
                m_InsertCommand.HasResult = False
                m_InsertCommand.Parameters.Add(New DbParameter("@ben_kurz", GetType(String)))
                m_InsertCommand.Parameters.Add(New DbParameter("@anm_zeit", GetType(DateTime)))
                m_InsertCommand.Parameters.Add(New DbParameter("@tar_id", GetType(Int32)))
                m_InsertCommand.Parameters.Add(New DbParameter("@lei_id", GetType(Int32)))
                m_InsertCommand.Parameters.Add(New DbParameter("@lgr_id", GetType(Int32)))
                m_InsertCommand.Parameters.Add(New DbParameter("@nummer", GetType(String)))
                m_InsertCommand.Parameters.Add(New DbParameter("@preis", GetType(Double)))

            End If
            Return m_InsertCommand
        End Get
    End Property

    Private Shared ReadOnly Property MandantFillCommand() As DbCommand
        Get
            If m_MandantFillCommand Is Nothing Then
                ' Only mandants with status 'A' are read, ordered by MAN_ID, so Import processes
                ' them in ascending id order.
                m_MandantFillCommand = New DbCommand("select MAN_ID, MAN_IK from ST_MANDANT where MAN_STATUS = 'A' order by MAN_ID")
                m_MandantFillCommand.TableName = "ST_MANDANT"
                m_MandantFillCommand.PrimaryKey = "MAN_ID"
            End If
            Return m_MandantFillCommand
        End Get
    End Property

    Private Shared ReadOnly Property SelectBlankoLeistungenCommand() As DbCommand
        Get
            If m_SelectBlankoLeistungenCommand Is Nothing Then
                m_SelectBlankoLeistungenCommand = New DbCommand("select LEI_ID, LEI_KURZ from ST_LEISTUNG where LEI_BLANKO = 1 AND LEI_STATUS = 'A'")
                m_SelectBlankoLeistungenCommand.TableName = "ST_LEISTUNG"
                m_SelectBlankoLeistungenCommand.PrimaryKey = "LEI_ID"
            End If
            Return m_SelectBlankoLeistungenCommand
        End Get
    End Property

    Private Shared ReadOnly Property SelectTarifCommand() As DbCommand
        Get
            If m_SelectTarifCommand Is Nothing Then
                ' The positional ? placeholder is bound to the single @ik parameter, and the join
                ' drops tariffs whose mandant is not active.
                m_SelectTarifCommand = New DbCommand("select TAR_ID, TAR_KURZ from ST_TARIF inner join ST_MANDANT on MAN_ID = TAR_MAN_ID and MAN_STATUS = 'A' where MAN_IK = ? and TAR_STATUS = 'A'")
                m_SelectTarifCommand.Parameters.Add(New DbParameter("@ik", GetType(String)))
                m_SelectTarifCommand.TableName = "ST_TARIF"
                m_SelectTarifCommand.PrimaryKey = "TAR_ID"
            End If
            Return m_SelectTarifCommand
        End Get
    End Property

    ''' <summary>
    ''' Returns True as soon as any one insert for any mandant succeeds. It returns False when there
    ''' are no mandants, the mandant query reports errors, no entries come back, or the DLL is
    ''' missing. Any exception other than DllNotFoundException propagates to the caller.
    ''' </summary>
    Public Shared Function Import(ByVal kurz As String, ByVal lei_id As Object, ByVal lgr_id As Object) As Boolean
        Dim l_Result As Boolean = False

        Try
            Dim l_MandantDataSet = New DbDataSet()

            MandantFillCommand.Fill(l_MandantDataSet.DataSet)
            If MandantFillCommand.HasErrors = False AndAlso l_MandantDataSet.Rows.Count > 0 Then
                For Each l_MandantRow As DataRow In l_MandantDataSet.Rows
                    Dim l_MandantIk = DataConvert.ReadString(l_MandantRow("MAN_IK"))
                    ' GetTempFileName creates the file on disk, so the Finally block deletes it
                    ' even when loading or inserting throws.
                    Dim l_TempFile As String = System.IO.Path.GetTempFileName()
                    Try
                    ' The request element carries the mandant IK and the service short name as
                    ' attributes. FillXml writes its answer into the temp file, and a count of
                    ' zero or less skips that mandant.
                    Dim l_Count As Integer = XmlInterface.XmlDll.FillXml("<leistung mandant=" & DataConvert.Quote(l_MandantIk) & " kurz=" & DataConvert.Quote(kurz) & " />", l_TempFile)

                    If l_Count > 0 Then
                        Dim l_ImportDataSet As New DbDataSet()
                        ' With TAR_KURZ as index member, setting IndexValue to an entry's tarif
                        ' attribute is the lookup GetInteger("TAR_ID") reads from.
                        l_ImportDataSet.IndexMember = "TAR_KURZ"

                        SelectTarifCommand.GetParameter("@ik").Value = l_MandantIk
                        SelectTarifCommand.Fill(l_ImportDataSet.DataSet)

                        ' User, login time, lei_id and lgr_id stay fixed for the whole mandant;
                        ' only @tar_id and @nummer change per entry.
                        InsertCommand.GetParameter("@ben_kurz").Value = DbConnection.UserName
                        InsertCommand.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
                        InsertCommand.GetParameter("@lei_id").ValueObject = lei_id
                        InsertCommand.GetParameter("@lgr_id").ValueObject = lgr_id

                        Dim l_Document As New System.Xml.XmlDocument
                        l_Document.Load(l_TempFile)
                        Dim l_TotalCount As Integer = l_Document.DocumentElement.ChildNodes.Count
                        For Each l_Element As System.Xml.XmlNode In l_Document.DocumentElement.ChildNodes
                            ' Child nodes with any other name are ignored. A leistung node without
                            ' a tarif or nummer attribute makes the attribute lookup return
                            ' Nothing, and reading its Value then throws.
                            If l_Element.Name = "leistung" Then
                                l_ImportDataSet.IndexValue = l_Element.Attributes("tarif").Value
                                InsertCommand.GetParameter("@tar_id").ValueObject = l_ImportDataSet.GetInteger("TAR_ID")
                                InsertCommand.GetParameter("@nummer").Value = l_Element.Attributes("nummer").Value

                                InsertCommand.Execute()
                                ' A failed insert never resets the result. For example, with three
                                ' entries where only the second succeeds, Import still returns
                                ' True.
                                If InsertCommand.HasErrors = False Then
                                    l_Result = True
                                End If
                            End If
                        Next

                    End If
                    Finally
                        System.IO.File.Delete(l_TempFile)
                    End Try
                Next
            End If
        Catch ex As System.DllNotFoundException
        End Try

        Return l_Result
    End Function

    ''' <summary>
    ''' Gives the service (or the group) the number in the tariff tar_id, as entered in 020's
    ''' TarifLeistungDialog; an earlier number of that tariff is replaced. False if it failed.
    ''' </summary>
    Public Shared Function Insert(ByVal tar_id As Object, ByVal lei_id As Object, ByVal lgr_id As Object, ByVal nummer As String) As Boolean
        ' Every parameter the method uses is reassigned because the shared command still holds
        ' values from earlier Import or Insert calls.
        InsertCommand.GetParameter("@ben_kurz").Value = DbConnection.UserName
        InsertCommand.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        InsertCommand.GetParameter("@tar_id").ValueObject = tar_id
        InsertCommand.GetParameter("@lei_id").ValueObject = lei_id
        InsertCommand.GetParameter("@lgr_id").ValueObject = lgr_id
        InsertCommand.GetParameter("@nummer").Value = nummer
        InsertCommand.Execute()
        Return Not InsertCommand.HasErrors
    End Function

    ''' <summary>
    ''' Starts at True and turns False if any blanko service's Import returns False. When no blanko
    ''' services are found or the query reports errors, the result stays True. For example, with two
    ''' services where the second yields no entries, the result is False.
    ''' </summary>
    Public Shared Function MapBlanko() As Boolean
        Dim l_ActionResult As Boolean = True

        Dim l_BlankoDataSet As New DbDataSet
        SelectBlankoLeistungenCommand.Fill(l_BlankoDataSet.DataSet)
        If SelectBlankoLeistungenCommand.HasErrors = False AndAlso l_BlankoDataSet.Rows.Count > 0 Then

            For Each l_BlankoRow As DataRow In l_BlankoDataSet.Rows
                Dim l_Id As Integer = DataConvert.ReadInteger(l_BlankoRow("LEI_ID"))
                Dim l_Kurz As String = DataConvert.ReadString(l_BlankoRow("LEI_KURZ"))
                ' lgr_id is passed as 0, so every blanko import inserts rows without a service
                ' group.
                If Import(l_Kurz, l_Id, 0) = False Then
                    l_ActionResult = False
                End If
            Next
        End If

        Return l_ActionResult
    End Function
End Class
