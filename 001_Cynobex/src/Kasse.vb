' Declares the fields and designer-wired controls of a Windows Forms form: running totals, payment
' and table input, receipt numbering, keypad mode flags, a TSE instance with its transaction
' result, and the buttons, grids, labels, serial ports and timer the form shows. Every field
' belongs to the instance, so all code in this partial class reads and writes the same values from
' one event to the next. Option Explicit On makes the compiler reject any variable that is used
' without a declaration. Until they are assigned, numeric fields hold 0, Boolean flags hold False,
' and strings and object references hold Nothing.
Option Explicit On
Imports MigraDoc.Rendering
Imports MigraDoc.DocumentObjectModel.Styles
Imports PdfSharp.Drawing
Imports PdfSharp.Fonts
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports System.Data.OleDb
Imports System.Management


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Kasse
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Integer fields such as this one hold -2,147,483,648 to 2,147,483,647, and with default
    ''' overflow checking, arithmetic that goes past that range throws OverflowException.
    ''' </summary>
    Private LaufendeNr As Integer
    Private Druckerstatus As Integer
    ''' <summary>
    ''' Summe is a Single, unlike the Double totals further down, so a value carried between them is
    ''' rounded to about seven significant digits; for example, 12345.678 stored here becomes about
    ''' 12345.6777.
    ''' </summary>
    Private Summe As Single
    Private strZahlart As String


    Private GegebenAktiv As Boolean
    Private Wert As String
    Private Festwert As Boolean
    Private zurück As Double
    Private Tischnr As Integer
    Private Tischnrgedrueckt As Boolean      'Wurde beim Tischdruck auch die Tischnr. gedrückt

    Private Zeilenwert As String

    Public BonLinien As Integer

    Public BonImageNr As Integer
    Private Einzelbon As Integer

    ''' <summary>
    ''' BonID is a 64-bit Long, so it can grow past the Integer range that limits the other counters
    ''' in this class.
    ''' </summary>
    Public BonID As Long
    Public PosZeile As Integer
    Public BonStart As String
    Public BonEnde As String

    ''' <summary>
    ''' Public fields like these can be set directly by any code that holds a reference to the form,
    ''' with no property logic checking the values.
    ''' </summary>
    Public BedienungsNr As Integer
    Public Taste As Integer
    Public Gegeben As Integer
    Public G_Summe As Double
    Public GesamteinnahmeHauptk As Double
    Public Gesamteinnahme As Double
    Public Progmodus As Integer
    Public EinstellenPreis As String
    Public EinstellenArtikel As String
    Public TischnummerAnzeige As Integer
    Public Tischnummer As Integer
    Public Anzahl_Eingabe As Integer

    Public Passwort As String
    Public Passworteingabe As Boolean
    Public Emailadr As String
    Public Freischaltcode As String
    Public RegStatus As Integer
    Public RegEmail As String
    Public Datenbankversion As String

    Public GDSumme As Double
    Public GDMwSt As Double

    Public AktivSchluessel As String

    ''' <summary>
    ''' The declaration itself does not limit the value, so any Integer can be stored here.
    ''' </summary>
    Public KellnerAnz As Integer    'Anzahl Kellner 1...10   
    Public Exportfreischaltung As Integer

    Private Z_ERSTELLUNG As String

    ''' <summary>
    ''' These four flags are independent Booleans, so the declarations alone allow several of them
    ''' to be True at the same time.
    ''' </summary>
    Private GutscheinAktiv As Boolean
    Private RückpfandAktiv As Boolean
    Private StornoAktivieren As Boolean
    Private StornoAktiv As Boolean

    ''' <summary>
    ''' se1 is declared without WithEvents, so no Handles clause can bind to events of the TSE
    ''' object, and it stays Nothing until it is assigned.
    ''' </summary>
    Public se1 As TSE

    'Kommunikation über Com-Port mit der USB-TSE ---------------------
    ''' <summary>
    ''' A Byte holds 0 to 255; with VB's default overflow checking, converting a larger or negative
    ''' value into it throws OverflowException.
    ''' </summary>
    Public TSESeriennrByte As Byte

    'Speichern der Belegdaten ------------------------------------------------
    Private startTransactionResult As TSE.StartTransactionResult

    'Transaktion starten (Bestellung auslösen) -----------------------------------------------------------------------------------
    Private PufferString As String

    'Datenbankdaten -----------------------------------------------------------------------------------------------------------------

    Public daAnzeige As OleDbDataAdapter

    ''' <summary>
    ''' Point is a structure, so assigning one of these fields copies the coordinates instead of
    ''' sharing one object.
    ''' </summary>
    Private MausLocation As Point
    Private OldPoint As Point

    Public App As String

    ''' <summary>
    ''' Rectangle and RectangleF are structures that default to zero size at the origin, and
    ''' RectangleF stores its coordinates as Single values.
    ''' </summary>
    Private myTabRect As Rectangle
    Private tabArea As Rectangle
    Private tabTextArea As RectangleF

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods bind to these controls with Handles clauses, and assigning a new
    ''' control to such a field detaches those handlers from the old control and attaches them to
    ''' the new one. Friend makes these fields visible anywhere in the assembly.
    ''' </summary>
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage2 As TabPage
    ''' <summary>
    ''' SerialPort raises DataReceived on a secondary thread, so a handler bound to it must marshal
    ''' to the UI thread, for example with Invoke, before it touches any control.
    ''' </summary>
    Friend WithEvents SerialPort2 As IO.Ports.SerialPort
    Friend WithEvents Timer1 As Timer
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Button7 As Button
    Friend WithEvents Button6 As Button
    Friend WithEvents Button5 As Button
    Friend WithEvents Button4 As Button
    Friend WithEvents Button3 As Button
    Friend WithEvents Button2 As Button
    Friend WithEvents Button1 As Button
    Friend WithEvents Button8 As Button
    Friend WithEvents Button12 As Button
    Friend WithEvents Button11 As Button
    Friend WithEvents Button10 As Button
    Friend WithEvents Button9 As Button
    Friend WithEvents Button24 As Button
    Friend WithEvents Button23 As Button
    Friend WithEvents Button22 As Button
    Friend WithEvents Button21 As Button
    Friend WithEvents Button20 As Button
    Friend WithEvents Button19 As Button
    Friend WithEvents Button18 As Button
    Friend WithEvents Button17 As Button
    Friend WithEvents Button16 As Button
    Friend WithEvents Button15 As Button
    Friend WithEvents Button14 As Button
    Friend WithEvents Button13 As Button
    Friend WithEvents Istgleich As Button
    Friend WithEvents Button38 As Button
    Friend WithEvents Button37 As Button
    Friend WithEvents Button36 As Button
    Friend WithEvents Button35 As Button
    Friend WithEvents Button34 As Button
    Friend WithEvents Button33 As Button
    Friend WithEvents Button32 As Button
    Friend WithEvents Button31 As Button
    Friend WithEvents Button30 As Button
    Friend WithEvents Button29 As Button
    Friend WithEvents Button28 As Button
    Friend WithEvents Button27 As Button
    Friend WithEvents Button26 As Button
    Friend WithEvents Button25 As Button
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Eingabe0 As Button
    Friend WithEvents Eingabe9 As Button
    Friend WithEvents Eingabe8 As Button
    Friend WithEvents Button106 As Button
    Friend WithEvents Button105 As Button
    Friend WithEvents Button104 As Button
    Friend WithEvents Button103 As Button
    Friend WithEvents Button102 As Button
    Friend WithEvents Button101 As Button
    Friend WithEvents Z_Gesamtbericht As Button
    Friend WithEvents Z_BedBericht As Button
    Friend WithEvents SerialPort3 As IO.Ports.SerialPort
    Friend WithEvents Storno As Button
    Friend WithEvents Eingabe50 As Button
    Friend WithEvents Eingabe20 As Button
    Friend WithEvents Eingabe10 As Button
    Friend WithEvents ToolStripStatusLabel1 As ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As ToolStripStatusLabel
    Friend WithEvents Button42 As Button
    Friend WithEvents ToolStripStatusLabel3 As ToolStripStatusLabel
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Version As Label
    Friend WithEvents Button43 As Button
    Friend WithEvents Button44 As Button
    Friend WithEvents Button45 As Button
    Friend WithEvents Panel2 As Panel
    Friend WithEvents ToolStripStatusLabel4 As ToolStripStatusLabel
    ''' <summary>
    ''' GridMwSt is declared as a Label control, not as a grid.
    ''' </summary>
    Friend WithEvents GridMwSt As Label
    Friend WithEvents TabPage3 As TabPage
    Friend WithEvents EingabeTnr As Button
    Friend WithEvents ToolStripStatusLabel5 As ToolStripStatusLabel
    Friend WithEvents DataGridView2 As DataGridView
    Friend WithEvents DataGridView3 As DataGridView
    Friend WithEvents TischnrLabel As Label
    Friend WithEvents TNrBeleg As Button
    Friend WithEvents TNrBezahlt As Button
    Friend WithEvents TSumme As Label
    Friend WithEvents Button40 As Button
    Friend WithEvents Button41 As Button
    Friend WithEvents btTestbetrieb As Button
    Friend WithEvents btBeleg As Button
    Friend WithEvents Button46 As Button
    Friend WithEvents btUnbar As Button
    Friend WithEvents PfandPlus As Button
    Friend WithEvents BtStorno As Button
    Friend WithEvents BtRueckpfand As Button
    Friend WithEvents BtGutschein As Button
    Friend WithEvents btBeleg1 As Button
    Friend WithEvents PfandPlus2 As Button
    Friend WithEvents btStorno2 As Button
    Friend WithEvents btGutschein2 As Button
    Friend WithEvents BtRueckpfand2 As Button
    Friend WithEvents btUnbar1 As Button
    ''' <summary>
    ''' TextBox1 is the only TextBox declared among these controls, so any free text typed on this
    ''' form can only arrive through it.
    ''' </summary>
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label8 As Label
End Class
