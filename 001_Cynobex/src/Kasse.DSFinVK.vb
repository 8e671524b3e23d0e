Imports System.Data.OleDb
Imports System.Globalization
Imports System.IO
Imports PdfSharp.Fonts

Partial Public Class Kasse
    Inherits Form

    ''' <summary>
    ''' Writes the DSFinV-K 2.4 files of the closing into Documents\Cynobex2\DSFinV_K2.4\DateString\Z_NR,
    ''' the folder of the TSE export, from Gesamt, USt and the master data settings. Only files for
    ''' which the till holds data are written; columns it has no data for stay empty. It must run
    ''' before Z_BerichtGesamt empties Gesamt and before Z_NR is raised.
    ''' </summary>
    Private Sub DSFinVK()
        Dim Ordner As String = Path.Combine(My.Computer.FileSystem.SpecialDirectories.MyDocuments, "Cynobex2", "DSFinV_K2.4", DateString, CStr(My.Settings.Z_NR))
        Directory.CreateDirectory(Ordner)

        Dim Zahlarten As DataTable = DSFinVK_Lesen("Select Zahlart_Typ AS ZAHLART_TYP, Sum(Preis) AS Z_ZAHLART_BETRAG From Gesamt Group By Zahlart_Typ")
        Dim Alle As Double = 0
        Dim Bar As Double = 0
        For Each z As DataRow In Zahlarten.Rows
            Alle += z("Z_ZAHLART_BETRAG")
            If z("ZAHLART_TYP").ToString = "Bar" Then Bar += z("Z_ZAHLART_BETRAG")
        Next

        ' One row of master data, each value under the DSFinV-K name of every file that takes it.
        Dim Stamm As DataTable = DSFinVK_Lesen("Select Min(Bon_ID) AS Z_START_ID, Max(Bon_ID) AS Z_ENDE_ID From Gesamt")
        Dim Werte As Object() = {"Z_BUCHUNGSTAG", Now.ToString("yyyy-MM-dd"), "TAXONOMIE_VERSION", My.Settings.DFKA_Version,
            "NAME", My.Settings.Unternehmen, "STRASSE", My.Settings.Straße, "PLZ", My.Settings.Postleitzahl, "ORT", My.Settings.Ort,
            "LAND", My.Settings.Land, "STNR", My.Settings.Steuernr, "USTID", My.Settings.USTID, "Z_SE_ZAHLUNGEN", Alle, "Z_SE_BARZAHLUNGEN", Bar,
            "LOC_NAME", My.Settings.Unternehmen, "LOC_STRASSE", My.Settings.Straße, "LOC_PLZ", My.Settings.Postleitzahl,
            "LOC_ORT", My.Settings.Ort, "LOC_LAND", My.Settings.Land, "LOC_USTID", My.Settings.USTID,
            "KASSE_BRAND", My.Settings.Kassenmarke, "KASSE_MODELL", My.Settings.Kassenmodel, "KASSE_SERIENNR", My.Settings.KassenSerNr,
            "KASSE_SW_BRAND", My.Settings.Softwaremarke, "KASSE_SW_VERSION", My.Settings.Softwareversion, "KASSE_BASISWAEH_CODE", My.Settings.Währung,
            "ZAHLART_WAEH", My.Settings.Währung, "ZAHLART_BETRAG_WAEH", Bar}
        For i As Integer = 0 To Werte.Length - 1 Step 2
            Stamm.Columns.Add(Werte(i), GetType(Object))
            Stamm.Rows(0)(Werte(i)) = Werte(i + 1)
        Next

        ' Stammdatenmodul
        DSFinVK_Datei(Ordner, "cashpointclosing.csv", "Z_BUCHUNGSTAG;TAXONOMIE_VERSION;Z_START_ID;Z_ENDE_ID;NAME;STRASSE;PLZ;ORT;LAND;STNR;USTID;Z_SE_ZAHLUNGEN;Z_SE_BARZAHLUNGEN", Stamm)
        DSFinVK_Datei(Ordner, "location.csv", "LOC_NAME;LOC_STRASSE;LOC_PLZ;LOC_ORT;LOC_LAND;LOC_USTID", Stamm)
        DSFinVK_Datei(Ordner, "cashregister.csv", "KASSE_BRAND;KASSE_MODELL;KASSE_SERIENNR;KASSE_SW_BRAND;KASSE_SW_VERSION;KASSE_BASISWAEH_CODE;KEINE_UST_ZUORDNUNG", Stamm)
        DSFinVK_Datei(Ordner, "vat.csv", "UST_SCHLUESSEL;UST_SATZ;UST_BESCHR",
            DSFinVK_Lesen("Select UStID AS UST_SCHLUESSEL, Prozent AS UST_SATZ, Bezeichnung AS UST_BESCHR From USt"))

        ' Kassenabschlussmodul
        DSFinVK_Datei(Ordner, "businesscases.csv", "GV_TYP;GV_NAME;AGENTUR_ID;UST_SCHLUESSEL;Z_UMS_BRUTTO;Z_UMS_NETTO;Z_UST",
            DSFinVK_Lesen("Select GV_Typ AS GV_TYP, USt_ID AS UST_SCHLUESSEL, Sum(Preis) AS Z_UMS_BRUTTO, Sum(Preis) - Sum(MwSt) AS Z_UMS_NETTO, Sum(MwSt) AS Z_UST From Gesamt Group By GV_Typ, USt_ID"))
        DSFinVK_Datei(Ordner, "payment.csv", "ZAHLART_TYP;ZAHLART_NAME;Z_ZAHLART_BETRAG", Zahlarten)
        DSFinVK_Datei(Ordner, "cash_per_currency.csv", "ZAHLART_WAEH;ZAHLART_BETRAG_WAEH", Stamm)

        ' Einzelaufzeichnungsmodul. The till keeps no end time per receipt in ISO form, so
        ' BON_ENDE is the time of the receipt's last line.
        DSFinVK_Datei(Ordner, "transactions.csv", "BON_ID;BON_NR;BON_TYP;BON_NAME;TERMINAL_ID;BON_STORNO;BON_START;BON_ENDE;BEDIENER_ID;BEDIENER_NAME;UMS_BRUTTO;KUNDE_NAME;KUNDE_ID;KUNDE_TYP;KUNDE_STRASSE;KUNDE_PLZ;KUNDE_ORT;KUNDE_LAND;KUNDE_USTID;BON_NOTIZ",
            DSFinVK_Lesen("Select Bon_ID AS BON_ID, Bon_Nr AS BON_NR, Bon_Typ AS BON_TYP, Bon_Name AS BON_NAME, Min(DatUhrzeit) AS BON_START, Max(DatUhrzeit) AS BON_ENDE, Bednr AS BEDIENER_ID, Sum(Preis) AS UMS_BRUTTO From Gesamt Group By Bon_ID, Bon_Nr, Bon_Typ, Bon_Name, Bednr Order By Bon_ID"))
        DSFinVK_Datei(Ordner, "transactions_vat.csv", "BON_ID;UST_SCHLUESSEL;BON_BRUTTO;BON_NETTO;BON_UST",
            DSFinVK_Lesen("Select Bon_ID AS BON_ID, USt_ID AS UST_SCHLUESSEL, Sum(Preis) AS BON_BRUTTO, Sum(Preis) - Sum(MwSt) AS BON_NETTO, Sum(MwSt) AS BON_UST From Gesamt Group By Bon_ID, USt_ID Order By Bon_ID"))
        DSFinVK_Datei(Ordner, "datapayment.csv", "BON_ID;ZAHLART_TYP;ZAHLART_NAME;ZAHLWAEH_CODE;ZAHLWAEH_BETRAG;BASISWAEH_BETRAG",
            DSFinVK_Lesen("Select Bon_ID AS BON_ID, Zahlart_Typ AS ZAHLART_TYP, Sum(Preis) AS BASISWAEH_BETRAG From Gesamt Group By Bon_ID, Zahlart_Typ Order By Bon_ID"))
        DSFinVK_Datei(Ordner, "lines.csv", "BON_ID;POS_ZEILE;GUTSCHEIN_NR;ARTIKELTEXT;POS_TERMINAL_ID;GV_TYP;GV_NAME;INHAUS;P_STORNO;AGENTUR_ID;ART_NR;GTIN;WARENGR_ID;WARENGR;MENGE;FAKTOR;EINHEIT;STK_BR",
            DSFinVK_Lesen("Select Bon_ID AS BON_ID, Pos_Zeile AS POS_ZEILE, Artikel AS ARTIKELTEXT, GV_Typ AS GV_TYP, Inhaus AS INHAUS, P_Storno AS P_STORNO, Tastennr AS ART_NR, Anzahl AS MENGE, EPreis AS STK_BR From Gesamt Order By Bon_ID, Pos_Zeile"))
        DSFinVK_Datei(Ordner, "lines_vat.csv", "BON_ID;POS_ZEILE;UST_SCHLUESSEL;POS_BRUTTO;POS_NETTO;POS_UST",
            DSFinVK_Lesen("Select Bon_ID AS BON_ID, Pos_Zeile AS POS_ZEILE, USt_ID AS UST_SCHLUESSEL, Preis AS POS_BRUTTO, Preis - MwSt AS POS_NETTO, MwSt AS POS_UST From Gesamt Order By Bon_ID, Pos_Zeile"))
    End Sub

    Private Function DSFinVK_Lesen(ByVal sql As String) As DataTable
        DSFinVK_Lesen = New DataTable
        Dim da As New OleDbDataAdapter(sql, con)
        da.Fill(DSFinVK_Lesen)
    End Function

    ''' <summary>
    ''' Writes one file: a header line, then the rows through Tabletocsv. Each file starts with
    ''' Z_KASSE_ID, Z_ERSTELLUNG and Z_NR; the other columns are taken by name from Quelle, and a
    ''' column Quelle lacks stays empty. Amounts are written with two decimals and a point.
    ''' </summary>
    Private Sub DSFinVK_Datei(ByVal Ordner As String, ByVal Datei As String, ByVal Spalten As String, ByVal Quelle As DataTable)
        Dim dt As New DataTable
        Spalten = "Z_KASSE_ID;Z_ERSTELLUNG;Z_NR;" & Spalten
        For Each s As String In Spalten.Split(";"c)
            dt.Columns.Add(s)
        Next
        For Each q As DataRow In Quelle.Rows
            Dim r As DataRow = dt.Rows.Add(My.Settings.Z_KASSE_ID, Z_ERSTELLUNG, My.Settings.Z_NR)
            For Each c As DataColumn In Quelle.Columns
                If dt.Columns.Contains(c.ColumnName) Then
                    r(c.ColumnName) = If(TypeOf q(c) Is Double, CDbl(q(c)).ToString("0.00", CultureInfo.InvariantCulture), q(c).ToString)
                End If
            Next
        Next
        File.WriteAllText(Path.Combine(Ordner, Datei), Spalten & vbCr & Tabletocsv(dt))
    End Sub

    ''' <summary>
    ''' Font source for the PDF report: PDFsharp reads no system fonts off Windows. Every family
    ''' (the report names only Arial) is given the metric-compatible Liberation Sans face.
    ''' </summary>
    Friend Class PdfSchriften
        Implements IFontResolver

        Public Function ResolveTypeface(familyName As String, isBold As Boolean, isItalic As Boolean) As FontResolverInfo Implements IFontResolver.ResolveTypeface
            Dim Schnitt As String = If(isBold, "Bold", "") & If(isItalic, "Italic", "")
            Return New FontResolverInfo("LiberationSans-" & If(Schnitt = "", "Regular", Schnitt))
        End Function

        Public Function GetFont(faceName As String) As Byte() Implements IFontResolver.GetFont
            Return File.ReadAllBytes("/usr/share/fonts/truetype/liberation2/" & faceName & ".ttf")
        End Function
    End Class
End Class
