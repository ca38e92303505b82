Imports System.ComponentModel
Imports Priderex.Common

''' <summary>
''' Alternative zur Windows.Forms.ComboBox, um Datenbankabfragen abzusetzen
''' </summary>
Public Class DbComboBox : Inherits ComboBoxBase

  ''' <summary>
  ''' Abfrage, die die Daten liefert
  ''' </summary>
  Private m_Command As DbCommand

  ''' <summary>
  ''' Deaktivieren, wenn die Liste leer ist
  ''' </summary>
  Private m_DisableWhenNull As Boolean = True

  ''' <summary>
  ''' Feld, das den angezeigten Text enthält
  ''' </summary>
  Private m_DisplayMember As String

  ''' <summary>
  ''' Name der Tabelle
  ''' </summary>
  Private m_DataMember As String

  ''' <summary>
  ''' Text, der angezeigt wird, wenn kein Datensatz existiert
  ''' </summary>
  Private m_EmptyText As String

  ''' <summary>
  ''' Zeigt an, ob ein leerer Eintrag zugelassen wird
  ''' </summary>
  Private m_Nullable As Boolean

  ''' <summary>
  ''' Text, der angezeigt wird, wenn das Feld leer ist
  ''' </summary>
  Private m_NullText As String

  ''' <summary>
  ''' Wert, der einem nicht gesetzten Feld entspricht
  ''' </summary>
  Private m_NullValue As Object

  ''' <summary>
  ''' Feld, das den Wert für das Combo-Element enthält
  ''' </summary>
  Private m_ValueMember As String


  ''' <summary>
  ''' ressourcen freigeben
  ''' </summary>
  Protected Overrides Sub Dispose(disposing As Boolean)
    If disposing Then
      ' Setting DataSource to Nothing before the base disposal detaches the DataSet built by
      ' Fill or Clear from the list binding.
      Me.DataSource = Nothing
    End If
    MyBase.Dispose(disposing)
  End Sub

  ''' <summary>
  ''' Datenbankabfrage
  ''' </summary>
  <TypeConverter(GetType(DbCommandConverter))>
  <DefaultValue(GetType(DbCommand), "")>
  Public Overridable Property Command() As DbCommand
    Get
      Command = m_Command
    End Get
    Set(Value As DbCommand)
      m_Command = Value
    End Set
  End Property

  ''' <summary>
  ''' Name der Tabelle
  ''' </summary>
  <DefaultValue(GetType(String), Nothing)>
  Public Overridable Property DataMember() As String
    Get
      DataMember = m_DataMember
    End Get
    Set(Value As String)
      m_DataMember = Value
      ' DataMember, DisplayMember and ValueMember each rebuild the base binding paths, so they
      ' can be set in any order.
      CheckDataBindings()
    End Set
  End Property

  ''' <summary>
  ''' Maskieren, wenn nichts in der Liste steht
  ''' </summary>
  <DefaultValue(GetType(Boolean), "True")>
  Public Overridable Property DisableWhenNull() As Boolean
    Get
      DisableWhenNull = m_DisableWhenNull
    End Get
    Set(Value As Boolean)
      m_DisableWhenNull = Value
    End Set
  End Property

  ''' <summary>
  ''' Name der Tabellenspalte, die zur Anzeige dienen soll
  ''' </summary>
  <DefaultValue(GetType(String), Nothing)>
  Public Overridable Property DisplayMember() As String
    Get
      DisplayMember = m_DisplayMember
    End Get
    Set(Value As String)
      m_DisplayMember = Value
      CheckDataBindings()
    End Set
  End Property

  ''' <summary>
  ''' Test, der angezeigt wird, wenn keine Einträge in der Combobox enthalten sind
  ''' </summary>
  <DefaultValue(GetType(String), Nothing)>
  Public Overridable Property EmptyText() As String
    Get
      EmptyText = m_EmptyText
    End Get
    Set(Value As String)
      m_EmptyText = Value
    End Set
  End Property

  ''' <summary>
  ''' Gibt an, ob das Control leer sein darf.
  ''' </summary>
  ''' <value>True, wenn es leer sein darf,
  '''         sonst False</value>
  <DefaultValue(GetType(Boolean), "False")>
  Public Overridable Property Nullable() As Boolean
    Get
      Return m_Nullable
    End Get
    Set(Value As Boolean)
      m_Nullable = Value
    End Set
  End Property

  ''' <summary>
  ''' Text, der angezeigt wird, wenn das Combo leer ist
  ''' </summary>
  <DefaultValue(GetType(String), Nothing)>
  Public Overridable Property NullText() As String
    Get
      NullText = m_NullText
    End Get
    Set(Value As String)
      m_NullText = Value
    End Set
  End Property

  ''' <summary>
  ''' Wert, der einem nicht gesetzten Feld entspricht
  ''' </summary>
  <DefaultValue(GetType(Object), Nothing)>
  <Browsable(False)>
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
  Public Overridable Property NullValue() As Object
    Get
      ' When no NullValue is set, the getter falls back to DBNull.Value, so it never returns
      ' Nothing and ToString on it cannot fail.
      If m_NullValue IsNot Nothing Then
        NullValue = m_NullValue
      Else
        NullValue = DBNull.Value
      End If
    End Get
    Set(Value As Object)
      m_NullValue = Value
    End Set
  End Property

  ''' <summary>
  ''' Ausgewählter Wert
  ''' </summary>
  <DefaultValue(GetType(Object), "")>
  <Browsable(False)>
  Public Overridable Shadows Property SelectedValue() As Object
    Get
      If Nullable Then
        ' The match is by text. With NullValue 0, a real row whose value is "0" also reads back
        ' as DBNull.
        If MyBase.SelectedValue Is Nothing OrElse MyBase.SelectedValue.ToString() = Me.NullValue.ToString() Then
          SelectedValue = DBNull.Value
          Exit Property
        End If
      End If
      SelectedValue = MyBase.SelectedValue
    End Get
    Set(Value As Object)
      ' With Nullable, DBNull.Value is mapped to NullValue so that the inserted empty row is
      ' selected.
      If Nullable AndAlso Value Is DBNull.Value Then
        MyBase.SelectedValue = NullValue
        Exit Property
      End If
      Try
        MyBase.SelectedValue = Value
      Catch ex As Exception
        ' The fallback compares the value's text with column 0 of every row. The loop does not
        ' stop, so the last matching row is selected.
        If Value IsNot Nothing Then
          For Each item As Object In Me.Items
            If DirectCast(item, DataRowView).Item(0).ToString() = Value.ToString() Then
              Me.SelectedItem = item
            End If
          Next
        Else
          If Nullable Then
            'Eigene Nullzeile wird nicht erkannt
            Me.SelectedIndex = 0
          Else
            ' A non-nullable control given Nothing passes the original exception on.
            Throw ex
          End If
        End If
      End Try
    End Set
  End Property

  ''' <summary>
  ''' Eindeutiger Schlüssel
  ''' </summary>
  <DefaultValue(GetType(String), Nothing)>
  Public Overridable Property ValueMember() As String
    Get
      ValueMember = m_ValueMember
    End Get
    Set(Value As String)
      m_ValueMember = Value
      CheckDataBindings()
    End Set
  End Property


  ''' <summary>
  ''' Löchrt alle Zeilen aus der Liste
  ''' </summary>
  Public Overridable Sub Clear()
    Dim data As New DataSet
    Dim Table As New DataTable

    'Wertfeld festlegen
    If DataMember <= "" AndAlso Command IsNot Nothing AndAlso Command.TableName > "" Then DataMember = Command.TableName

    ' VB string comparison treats Nothing like "", so "> """ means the name is set and not
    ' empty.
    If DataMember > "" Then
      Table = New DataTable(DataMember)
    Else
      Table = New DataTable
    End If

    ' Enabled is only changed when DisableWhenNull is set. Otherwise it keeps its current state.
    If DisableWhenNull Then Me.Enabled = False

    'Spalten zufügen
    Table.Columns.Add(New DataColumn(Me.ValueMember))
    Table.Columns.Add(New DataColumn(Me.DisplayMember))

    'Leereneintrag einfügen
    Dim Row As DataRow = Table.NewRow
    ' The cleared list holds exactly one row at index 0, with the value NullValue and the text
    ' NullText.
    Row.Item(Me.ValueMember) = Me.NullValue
    Row.Item(Me.DisplayMember) = Me.NullText
    Table.Rows.InsertAt(Row, 0)

    'Datentabelle einfügen
    data.Tables.Add(Table)
    Me.DataSource = Table

    ' The base members are rebuilt after the table is assigned, so they lose the table prefix
    ' that only a DataSet source needs.
    CheckDataBindings()
  End Sub

  ''' <summary>
  ''' Fügt den Listeneinträgen die Zeilen aus der Datenbank zu
  ''' </summary>
  Public Overridable Sub Fill()
    Dim data As New DataSet
    Command.Fill(data)

    ' On a failed query nothing is changed, and the previous entries stay in the list.
    If Not Command.HasErrors Then
      Dim EmptyText As String
      Dim DataTable As DataTable
      Dim Row As DataRow

      'Tabellenname ermitteln
      If DataMember <= "" AndAlso Command.TableName > "" Then DataMember = Command.TableName

      'Leereneinträge ermitteln
      EmptyText = NullText

      'Uri-Tabelle festlegen
      If DataMember > "" Then
        ' A named DataMember selects that table. Otherwise the first table of the result is
        ' used.
        DataTable = data.Tables(DataMember)
      Else
        DataTable = data.Tables(0)
      End If

      If DisableWhenNull Then
        ' The count is taken before the empty row is inserted, so a query without rows disables
        ' the list.
        Me.Enabled = DataTable.Rows.Count > 0
      End If
      ' Whenever the list is disabled, including by the caller, the inserted row shows EmptyText
      ' instead of NullText.
      If Not Me.Enabled Then EmptyText = Me.EmptyText

      'Leeren Eintrag einfügen
      If (Nullable) OrElse (DataTable.Rows.Count = 0) Then
        ' The empty row is added when Nullable is set or the query returned nothing, so a
        ' disabled list still shows a text.
        Row = DataTable.NewRow
        Row.Item(Me.ValueMember) = Me.NullValue
        Row.Item(Me.DisplayMember) = EmptyText
        DataTable.Rows.InsertAt(Row, 0)
      End If

      'Tabelle zufügen
      Me.DataSource = DataTable

      CheckDataBindings()
    End If
  End Sub

  ''' <summary>
  ''' Keys ggf. um Tabellennamen erweitern
  ''' </summary>
  Protected Overridable Sub CheckDataBindings()
    ' For example, DataMember "Orders" and ValueMember "Id" give the base path "Orders.Id" on a
    ' DataSet source.
    If DataMember > "" AndAlso TypeOf DataSource Is DataSet Then
      MyBase.ValueMember = DataMember & "." & ValueMember
      MyBase.DisplayMember = DataMember & "." & DisplayMember
    Else
      MyBase.ValueMember = ValueMember
      MyBase.DisplayMember = DisplayMember
    End If
  End Sub

  ''' <summary>
  ''' setzt den Fokus, aktiviert die Tapete
  ''' </summary>
  Public Shadows Function Focus() As Boolean
    ' The page holding the control is activated before focus is requested.
    ControlBase.ActivateTabPage(Me)
    Return MyBase.Focus
  End Function

  ''' <summary>
  ''' überprüft die Eingabe
  ''' </summary>
  Public Overrides Function Validate(Optional showMessage As Boolean = True) As Boolean
    ' Hidden controls always pass.
    If Not Visible Then Return True
    If Required Then
      ' With Nullable, the empty row reads back as DBNull, so choosing it counts as no choice.
      If SelectedValue Is Nothing OrElse (Nullable AndAlso SelectedValue Is DBNull.Value) Then
        If showMessage Then
          MessageBox.Show("Bitte wählen Sie einen Eintrag im Feld """ & ValidateName & """ aus.", FindForm.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
          Focus()
        End If
        Return False
      End If
    End If
    'Zusatzprüfungen durchführen
    Dim Validators As New ArrayList()
    ' Child controls implementing IValidate are checked in sorted order, and the first failure
    ' ends validation.
    For Each Control As Object In Me.Controls()
      If TypeOf Control Is IValidate Then Validators.Add(Control)
    Next
    Validators.Sort()
    For Each Validator As IValidate In Validators
      If Validator.Validate(showMessage) = False Then Return False
    Next
    Return True
  End Function

End Class
