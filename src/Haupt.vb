<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Haupt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Called through Me.Invoke from the serial receive thread, which must not touch controls
    ''' directly.
    ''' </summary>
    Public DatenAnzeigen As New IFDatenVerarbeiten(AddressOf Anzeigen)  'für asynch. Text anzeigen
    Public Delegate Sub IFDatenVerarbeiten()
    Private IFDATEN As String   'empfangene Daten
    Private comport As String   'letzter genutzter Comauschluss
    Private ArbeitsVerzeichnis As String    'derzeitiges Arbeitsverzeichnis
    Private testarray() As String   'array zum Testen von Daten
    Private Antwort As Boolean  'Gibt an, ob eine Antwort empfangen wurde.
    Private Firmware As String
    Private Verbinder As String
    Private Nummer_verbinder As Integer
    Private Schritt As Integer  'der Schritt im Prog.ablauf
    Private Wert As Integer
    Private Modus As Integer    'verschiedene Kanaltypen
    Public Modus_k2 As Integer 'verschiedene Kanaltypen
    Public Modus_k3 As Integer 'verschiedene Kanaltypen
    Public Modus_k4 As Integer 'verschiedene Kanaltypen
    Public Zaehlerk2_max As Integer 'größter Zähler
    Public Zaehlerk3_max As Integer 'größter Zähler
    Public Zaehlerk4_max As Integer 'größter Zähler
    Public Max_schritte_k2 As Integer 'größter Zähler Schritte
    Public Max_schritte_k3 As Integer 'größter Zähler Schritte
    Public Max_schritte_k4 As Integer 'größter Zähler Schritte
    ''' <summary>
    ''' Indices run from 0 to 255, giving 256 entries per channel.
    ''' </summary>
    Public K2_wert(255) As Integer  'Array korrekter Werte für Kanal 2
    Public K3_wert(255) As Integer  'Array korrekter Werte für Kanal 3
    Public K4_wert(255) As Integer  'Array korrekter Werte für Kanal 4
    Public Vorteiler As Integer = 1024
    Public Schritte_EEPROM As Integer = 128
    Dim Vorteiler_einstellbar As Boolean
    Private LED(254) As UC_LED8
    Private LED24(254) As UC_LED24
    Private init As Boolean = True  'True = Programm wurde neu gestartet
    Private DatenEingelesen As Boolean
    Private Position As Point  'enthält Koordinaten für Anzeigeelemente
    Private Groesse As Size  'enthält Breite und Höhe für Anzeigeelemente
    Private Synchron As Integer
    Private Invertiert As Integer
    Private Antwort_Ende As Boolean
    Private demo As Boolean    'Programm läuft in Demo-Version
    Private Daten_schreiben As Boolean
    Private Zeit As Integer
    Private Kopie1 As Integer
    Private Kopie2 As Integer
    Private Kopie3 As Integer
    Private debugg As Boolean
    Private StartZeit As DateTime
    Private Bildnummer As Integer    'Bildzähler der Übertragungsanimation

    Private components As System.ComponentModel.IContainer
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents CB_Max_Schritte As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents BT_DatenSchreiben As System.Windows.Forms.Button
    Friend WithEvents CB_Synchron As System.Windows.Forms.CheckBox
    Friend WithEvents CB_Invertiert As System.Windows.Forms.CheckBox
    Friend WithEvents BT_Debug As System.Windows.Forms.Button
    Friend WithEvents BT_PC_save As System.Windows.Forms.Button
    Friend WithEvents BT_PC_Lesen As System.Windows.Forms.Button
    Friend WithEvents BT_Test As System.Windows.Forms.Button
    Friend WithEvents BT_Sim As System.Windows.Forms.Button
    Friend WithEvents LB_Schritt As System.Windows.Forms.Label
    Friend WithEvents LB_Anschluss As System.Windows.Forms.Label
    Friend WithEvents LB_Alle As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents PB_Info As System.Windows.Forms.PictureBox
    Friend WithEvents BT_Werkseinstellung As System.Windows.Forms.Button
    Friend WithEvents CB_Timer0 As System.Windows.Forms.CheckBox

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub Haupt_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Icon = My.Resources.LIGHTON
        comport = My.Settings.comportnr
        ArbeitsVerzeichnis = My.Settings.ArbeitsVerzeichnis

        'LEDs im Speicherbereich erzeugen
        Position.X = 264 : Position.Y = 400
        'LEDs erzeugen. Hiermit wird auf simple Weise der Speicher gefüllt
        For i = 1 To 254
            ' Index 0 of LED and LED24 is never filled; rows run from 1 to 254.
            LED(i) = New UC_LED8()
            ' The rows are 24 px apart: i = 1 gives Y = 82, i = 254 gives Y = 6154.
            Position.Y = 58 + i * 24
            LED(i).Location = Position
            LED(i).LB_Nr.Text = i
            LED(i).Visible = False
            LED(i).LB_Wert.Visible = False
            Me.Controls.Add(LED(i))
            ' Every row shares the same handlers, so a handler cannot rely on a fixed row.
            AddHandler LED(i).PB1.Click, AddressOf pb1_click
            AddHandler LED(i).PB2.Click, AddressOf pb2_click
            AddHandler LED(i).PB3.Click, AddressOf pb3_click
            AddHandler LED(i).PB4.Click, AddressOf pb4_click
            AddHandler LED(i).PB5.Click, AddressOf pb5_click
            AddHandler LED(i).PB6.Click, AddressOf pb6_click
            AddHandler LED(i).PB7.Click, AddressOf pb7_click
            AddHandler LED(i).PB8.Click, AddressOf pb8_click
            'hier wird der "Alles" Button angesteuert"
            AddHandler LED(i).BT_reset.Click, AddressOf reset_click
            AddHandler LED(i).BT_set.Click, AddressOf set_click
            AddHandler LED(i).BT_Kopie.Click, AddressOf ButtonKopie8_Click
            AddHandler LED(i).BT_Einfügen.Click, AddressOf ButtonEinfügen8_Click

            ' The 24-LED row is placed at the same position as the 8-LED row. Both start hidden.
            LED24(i) = New UC_LED24()
            Position.Y = 58 + i * 24
            LED24(i).Location = Position
            LED24(i).LB_Nr.Text = i
            LED24(i).Visible = False
            LED24(i).LB_Wert1.Visible = False
            Me.Controls.Add(LED24(i))
            AddHandler LED24(i).BT_set.Click, AddressOf set24_click
            AddHandler LED24(i).BT_reset.Click, AddressOf reset24_click
            AddHandler LED24(i).BT_Kopie.Click, AddressOf ButtonKopie24_Click
            AddHandler LED24(i).BT_Einfügen.Click, AddressOf ButtonEinfügen24_Click
            AddHandler LED24(i).PB1.Click, AddressOf pb24_1_click
            AddHandler LED24(i).PB2.Click, AddressOf pb24_2_click
            AddHandler LED24(i).PB3.Click, AddressOf pb24_3_click
            AddHandler LED24(i).PB4.Click, AddressOf pb24_4_click
            AddHandler LED24(i).PB5.Click, AddressOf pb24_5_click
            AddHandler LED24(i).PB6.Click, AddressOf pb24_6_click
            AddHandler LED24(i).PB7.Click, AddressOf pb24_7_click
            AddHandler LED24(i).PB8.Click, AddressOf pb24_8_click
            AddHandler LED24(i).PB9.Click, AddressOf pb24_9_click
            AddHandler LED24(i).PB10.Click, AddressOf pb24_10_click
            AddHandler LED24(i).PB11.Click, AddressOf pb24_11_click
            AddHandler LED24(i).PB12.Click, AddressOf pb24_12_click
            AddHandler LED24(i).PB13.Click, AddressOf pb24_13_click
            AddHandler LED24(i).PB14.Click, AddressOf pb24_14_click
            AddHandler LED24(i).PB15.Click, AddressOf pb24_15_click
            AddHandler LED24(i).PB16.Click, AddressOf pb24_16_click
            AddHandler LED24(i).PB17.Click, AddressOf pb24_17_click
            AddHandler LED24(i).PB18.Click, AddressOf pb24_18_click
            AddHandler LED24(i).PB19.Click, AddressOf pb24_19_click
            AddHandler LED24(i).PB20.Click, AddressOf pb24_20_click
            AddHandler LED24(i).PB21.Click, AddressOf pb24_21_click
            AddHandler LED24(i).PB22.Click, AddressOf pb24_22_click
            AddHandler LED24(i).PB23.Click, AddressOf pb24_23_click
            AddHandler LED24(i).PB24.Click, AddressOf pb24_24_click
        Next i

        'verfügbare comports einlesen
        CBComPort.Items.Clear()
        Dim gefunden As Boolean = False   'True = Verbinden mit zuletzt genutztem Port war erfolgreich, es braucht nicht weiter gesucht zu werden. False = Es muss weiter gesucht werden.
        Dim ports As String() = IO.Ports.SerialPort.GetPortNames
        ' Sorting fixes the list order whatever order GetPortNames returns.
        Array.Sort(ports)
        Dim nummer As Integer = ports.Length    'Wenn nicht eine vielzahl an Ports aufgeführt werden soll, muss dieser Wert angepasst werden.
        Dim x As Integer

        ' Demo must be the first entry added after Clear, so port ports(x) always sits at list
        ' index x + 1.
        CBComPort.Items.Add("Demo")   'erste Möglichkeit, nur NACH Löschen der Comboboxliste
        For x = 0 To nummer - 1
            CBComPort.Items.Add(ports(x)) 'Liste füllen
            ' PortName is set only while the port is closed. Each successful probe closes the port
            ' again, so the next name can be assigned.
            SerialPort1.PortName = ports(x)
            Try
                SerialPort1.Open()
                If comport = ports(x) Then
                    ' The +1 skips the Demo entry at index 0.
                    CBComPort.SelectedIndex = x + 1
                    gefunden = True
                End If
                SerialPort1.Close()
            Catch ex As Exception
                ' Once the stored port has been found, later unavailable ports are skipped without
                ' a message.
                If gefunden = False Then MsgBox(SerialPort1.PortName & " ist zumindest derzeit nicht verfügbar")
                ' A port that cannot be opened stays in the list but is not counted. nummer = 0
                ' then means no port could be opened.
                nummer = nummer - 1
            End Try
        Next x
        ' Falls back to Demo when the stored port is missing or could not be opened.
        If CBComPort.SelectedIndex = -1 Then CBComPort.SelectedIndex = 0
        If gefunden = False Then
            If nummer = 0 Then
                MsgBox("Es konnte kein USB-Adapter ermittelt werden, daher läuft das Programm im Demo-Modus." & vbNewLine & _
                   "Für volle Funktionalität installieren Sie einen USB-Adapter und starten das Programm dann erneut.", MsgBoxStyle.Exclamation, "USB-Adapter nicht installiert")
            Else
                ' No message when no port is stored, so the user is only told about a stored port
                ' that failed.
                If comport <> "" Then MsgBox("Der angegebene Com-Port " & comport & " ist nicht verfügbar! Bitte anderen wählen!", MsgBoxStyle.Critical, "Fehler")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs on a serial-port worker thread. Zeile is static, so an answer that arrives split across
    ''' several events is collected until its CR-LF ending shows up.
    ''' </summary>
    Private Sub SerialPort1_DataReceived(ByVal sender As System.Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles SerialPort1.DataReceived
        Static Zeile As String
        Zeile &= SerialPort1.ReadExisting 'die ist der Weg, auf dem unvollständige Antwort-Telegramme einen Trick (&=) lang in ZEILE gespeichert werden

        ' Removes at most two leading CR or LF characters per event. Otherwise a buffer starting
        ' with CR-LF would yield InStr = 1 and pass an empty line to the display.
        If Zeile.Length > 0 Then If Asc(Zeile) = 13 Or Asc(Zeile) = 10 Then Zeile = Mid(Zeile, 2) 'Löschen eventueller Wagenrückläufe ganz am Anfang der Zeile, die von IRGENDEINEM vorhergehenden Zeichen übrig geblieben sind.
        If Zeile.Length > 0 Then If Asc(Zeile) = 13 Or Asc(Zeile) = 10 Then Zeile = Mid(Zeile, 2)
        'die nachfolgende Schleife klappert alle CR-LF auf der Zeile ab, das ist nötig, da die Bedingung "Erstes Zeichen = LF oder CR" sonst ewig wahr sein könnte.
        While InStr(Zeile, vbCrLf) > 0 'oder nachfolgend >0, was mit Schleife durch alle vbCRLF erreicht werden kann
            ' Mid and InStr count from 1. For "OK" & vbCrLf & "X": InStr = 3, IFDATEN = "OK",
            ' Zeile keeps "X" for the next event.
            IFDATEN = Mid(Zeile, 1, InStr(Zeile, vbCrLf) - 1)
            Zeile = Mid(Zeile, InStr(Zeile, vbCrLf) + 2) 'eine Zeile abhacken und verarbeiten, den Rest behalten für die nächste Runde.
            ' Invoke moves the call to the UI thread and waits for it to finish. Because of that
            ' wait, IFDATEN is not overwritten by the next line before it has been displayed.
            Me.Invoke(DatenAnzeigen)
        End While
    End Sub

End Class
