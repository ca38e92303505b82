''' <summary>
''' Keeps an appointment's date, start, end and duration in minutes consistent with each other.
''' Setting one property updates the others through their setters, so the setters call each other.
''' Each setter acts and raises its Changed event only when the value really differs, and that check
''' is what ends the chain of calls. Appointments are limited to one day: Dauer never exceeds 1440,
''' and an end that would fall past the following midnight is cut back to that midnight.
''' </summary>
Public Class AppointmentTime

    Private m_Datum As Date
    Private m_Beginn As Date
    Private m_Ende As Date
    Private m_Dauer As Integer = 0

    Public Delegate Sub DatumChangedEventHandler(ByVal value As Date)
    Public Delegate Sub BeginnChangedEventHandler(ByVal value As Date)
    Public Delegate Sub EndeChangedEventHandler(ByVal value As Date)
    Public Delegate Sub DauerChangedEventHandler(ByVal value As Integer)

    Public Event DatumChanged As DatumChangedEventHandler
    Public Event BeginnChanged As BeginnChangedEventHandler
    Public Event EndeChanged As EndeChangedEventHandler
    Public Event DauerChanged As DauerChangedEventHandler

    Public Property Datum() As Date
        Get
            Return m_Datum
        End Get
        Set(ByVal value As Date)
            ' Only the date part is stored. The event fires first, then Beginn moves to the new
            ' day with its old time of day, and that in turn moves Ende.
            If value <> m_Datum Then
                m_Datum = value.Date
                ' Zuerst Datum ändern
                RaiseEvent DatumChanged(Me.Datum)
                ' Danach Beginn anpassen
                Beginn = value.Date.Add(Me.Beginn.TimeOfDay)
            End If
        End Set
    End Property

    Public Property Beginn() As Date
        Get
            Return m_Beginn
        End Get
        Set(ByVal value As Date)
            ' Example: Beginn 23:00 with Dauer 120 gives an end at 01:00 the next day. The end is
            ' cut to midnight and Dauer becomes 60, whose setter then sets Ende. An end exactly at
            ' the next midnight is kept and passed straight to Ende.
            If value <> m_Beginn Then
                m_Beginn = value
                RaiseEvent BeginnChanged(Me.Beginn)
                ' Ende berechnen
                Dim dEnde As Date = value.AddMinutes(Me.Dauer)

                ' Beginn und Ende liegen auf unterschiedlichen Tagen
                If dEnde.Date > m_Beginn.Date Then

                    ' Uhrzeit des Endes liegt nicht auf Mitternacht
                    ' Termin wird gekappt
                    If dEnde.TimeOfDay.TotalMinutes > 0 Then
                        ' Dauer ändern
                        dEnde = dEnde.Date
                        Me.Dauer = CInt(dEnde.Subtract(m_Beginn).TotalMinutes)
                        Exit Property
                    End If

                End If

                ' Sonst Ende setzen
                Me.Ende = dEnde

            End If
        End Set
    End Property

    Public Property Ende() As Date
        Get
            Return m_Ende
        End Get
        Set(ByVal value As Date)
            ' A non-negative span under one day becomes the new Dauer. Otherwise Dauer is kept and
            ' Beginn moves back: with Beginn 10:00 and Dauer 60, setting Ende to 09:00 gives
            ' Beginn 08:00.
            If value <> m_Ende Then
                m_Ende = value
                RaiseEvent EndeChanged(Me.Ende)

                Dim span As TimeSpan = value.Subtract(Me.Beginn)
                Dim tgesMinuten As Double = span.TotalMinutes

                ' Der Termin ist kleiner 1 Tag
                ' und nicht negativ
                If value >= Me.Beginn AndAlso tgesMinuten < 1440 Then
                    Me.Dauer = CInt(tgesMinuten)
                Else
                    Dim nBeginn As Date = Me.Ende.AddMinutes(-Me.Dauer)
                    If Not nBeginn = Me.Beginn Then
                        Me.Beginn = nBeginn
                    End If
                End If
            End If
        End Set
    End Property

    Public Property Dauer() As Integer
        Get
            Return m_Dauer
        End Get
        Set(ByVal value As Integer)

            ' Dauer kann nicht größer als 1 Tag sein
            If value > 1440 Then
                value = 1440
            End If

            ' Example: Beginn 22:00 with Dauer 180 first sets Ende to 01:00 the next day. The day
            ' check below moves Ende to midnight, and the Ende setter then lowers Dauer to 120.
            If value <> m_Dauer Then
                m_Dauer = value
                RaiseEvent DauerChanged(Me.Dauer)

                Me.Ende = Me.Beginn.AddMinutes(value)

                ' Beginn und Ende liegen auf unterschiedlichen Tagen
                If Me.Ende.Date > Me.Beginn.Date Then

                    ' Uhrzeit des Endes liegt nicht auf Mitternacht
                    ' Termin wird gekappt
                    If Me.Ende.TimeOfDay.TotalMinutes > 0 OrElse _
                       Me.Beginn.TimeOfDay.TotalMinutes > 0 Then
                        ' Ende auf Mitternacht am Ende des Tages setzen
                        Me.Ende = Me.Beginn.Date.AddDays(1)
                        Exit Property
                    End If

                End If

            End If
        End Set
    End Property

    Public Property Ganztaegig() As Boolean
        Get
            Return Me.Dauer = 1440
        End Get
        Set(ByVal value As Boolean)
            ' Setting True with Beginn at 08:00 ends with Ende at midnight and Dauer 960, so the
            ' getter then returns False. Setting False does nothing.
            If value Then
                Me.Dauer = 1440
            End If
        End Set
    End Property
End Class
