Imports Palettenkonto_v3.Allgemein

Module mdlSQL

    ''' <summary>
    ''' Builds a query that returns, for each load carrier and unordered partner pair, the summed
    ''' quantities each side booked in movements whose header time falls before the end of
    ''' UntilDate.
    ''' </summary>
    Public Function GetGroupedSaldo(ByVal UntilDate As Date) As String

        Dim until_timestamp As String
        ' Adding a day and keeping only the date part gives the midnight after UntilDate. The
        ' strict "<" below therefore still includes every movement on UntilDate itself, at any
        ' time of day.
        until_timestamp = GetTimestamp(DateValue(UntilDate.AddDays(1)))

        Dim SQLstring As String
        SQLstring = ""

        Dim i As Integer

        Dim auswertungskeys As String
        Dim lagekeys As String

        ' Pass 1 maps the tp1 columns to the tp1 aliases and the tp2 columns to the tp2 aliases;
        ' pass 2 swaps them. The UNION ALL thus yields every movement once from each side's point
        ' of view, and every builder in this module repeats this swap.
        For i = 1 To 2

            auswertungskeys = IIf(i = 1, "1", "2")
            lagekeys = IIf(i = 1, "2", "1")

            ' The timestamp is joined into the text before String.Format runs, so it must not
            ' contain curly braces.
            SQLstring = SQLstring & String.Format("SELECT bewegungen.lt_key AS lt_key, 
                       tp{0}_key           AS tp1_key, 
                       tp{1}_key           AS tp2_key, 
                       tp{0}_lt            AS tp1_lt,
                       tp{0}_lt_multi      AS tp1_mf,
                       tp{1}_lt            AS tp2_lt,
                       tp{1}_lt_multi      AS tp2_mf
                FROM   bewegungen 
                       INNER JOIN ladungstraeger 
                               ON ladungstraeger.KEY = bewegungen.lt_key 
                       INNER JOIN bewegungen_kopf 
                               ON bewegungen_kopf.KEY = 
                                  bewegungen.bewegungen_kopf_key
                WHERE bewegungen_kopf_key IN (SELECT DISTINCT key FROM bewegungen_kopf WHERE zeit < '" & until_timestamp & "')", auswertungskeys, lagekeys)

            ' Only the first pass appends UNION ALL, so the text never ends with a dangling
            ' operator.
            SQLstring = SQLstring & IIf(i = 1, " UNION ALL ", "")
        Next

        ' Rows are summed per carrier, partner pair and multiplier pair, so different multipliers
        ' for the same pair stay in separate rows. dc marks the orientation in which tp2_key is
        ' the greater key.
        SQLstring = "SELECT lt_key, tp1_key, tp2_key, Sum(tp1_lt) AS tp1_lt, tp1_mf, Sum(tp2_lt) AS tp2_lt, tp2_mf, CASE WHEN tp2_key > tp1_key THEN 'X' ELSE 'O' END dc FROM (" & SQLstring & ") AS core GROUP BY lt_key, tp1_key, tp2_key, tp1_mf, tp2_mf"
        ' Keeping only dc = 'X' removes the mirrored copy. For a movement between partners 3 and
        ' 7, the (3, 7) row survives and (7, 3) is dropped. Rows whose two keys are equal are
        ' dropped entirely.
        SQLstring = "SELECT lt_key, tp1_key, tp2_key, tp1_lt, tp1_mf, tp2_lt, tp2_mf FROM (" & SQLstring & ") as summe WHERE dc = 'X'"

        Return SQLstring

    End Function


    ''' <summary>
    ''' Builds a query that lists the distinct counterparts of tp_key having, for at least one
    ''' carrier in lt_keys, a saldo strictly above zero (GetAllPositiveSaldos True) or strictly
    ''' below zero (False). A saldo of exactly zero never qualifies. With no declared return type,
    ''' the function returns an Object holding the SQL text.
    ''' </summary>
    Public Function GetTPKeyOfNegPosSaldo(ByVal GetAllPositiveSaldos As Boolean, ByVal tp_key As String, ByVal lt_keys As String)

        Dim datefilter As String
        ' Both filter fragments are appended right after the IN list, so each must be empty or
        ' start with its own connective, such as AND.
        datefilter = mdlDatenbank.Database.KontoFilter.GetFilterfelderSQL() + mdlDatenbank.Database.KontoFilter.GetFilterDatumBis()


        Dim SaldoMF As Integer
        ' When the setting SaldoCalc is "1", every saldo is multiplied by -1, which also flips
        ' which rows the > or < test keeps. Example: Eingang 10 and Ausgang 4 give Saldo 6, which
        ' is kept for positive saldos; with SaldoCalc "1" it becomes -6 and is kept for negative
        ' ones.
        SaldoMF = IIf(mdlDatenbank.Database.SettingsGetString("SaldoCalc") = "1", -1, 1)

        Dim GreaterOrLesserThan As String
        GreaterOrLesserThan = IIf(GetAllPositiveSaldos = True, ">", "<")

        Dim SQLstring As String
        SQLstring = ""

        Dim SQLstringETO As String
        SQLstringETO = ""


        Dim i As Integer

        Dim auswertungskeys As String
        Dim lagekeys As String

        For i = 1 To 2

            auswertungskeys = IIf(i = 1, "1", "2")
            lagekeys = IIf(i = 1, "2", "1")

            ' tp_key is placed bare after "=", so it must be a single SQL literal. lt_keys must be
            ' a non-empty comma-separated list for the IN clause to parse.
            SQLstringETO = SQLstringETO & _
                String.Format("SELECT bewegungen_kopf.key,tp{0}_key AS awd_tp_key, tp{1}_key AS azwd_tp_key, bewegungen.lt_key AS lt_key, tp{0}_lt AS Eingang, tp{1}_lt AS Ausgang, (tp{0}_lt * tp{0}_lt_multi) AS vEingang, (tp{1}_lt * tp{1}_lt_multi) AS vAusgang FROM bewegungen INNER JOIN bewegungen_kopf On bewegungen_kopf.key = bewegungen.bewegungen_kopf_key WHERE tp{0}_key = " & tp_key & " AND lt_key In (" & lt_keys & ")" & datefilter, auswertungskeys, lagekeys)

            SQLstringETO = SQLstringETO & IIf(i = 1, " UNION ALL ", "")
        Next

        ' Grouping includes lt_key, so each saldo is per carrier. DISTINCT lists a counterpart
        ' once even when several of its carriers qualify.
        SQLstring = "SELECT DISTINCT azwd_tp_key AS key FROM (SELECT awd_tp_key, azwd_tp_key, sum(Eingang) AS Eingang, sum(Ausgang) AS Ausgang, ((sum(eingang)-sum(ausgang)) * " & SaldoMF & ") AS Saldo, sum(vEingang) AS vEingang, sum(vAusgang) AS vAusgang, ((sum(veingang)-sum(vausgang)) * " & SaldoMF & ") AS vSaldo FROM (" & SQLstringETO & ") AS sum GROUP BY awd_tp_key, azwd_tp_key, lt_key) AS saldofilter WHERE Saldo " & GreaterOrLesserThan & " 0 "
        Return SQLstring

    End Function

    ''' <summary>
    ''' Builds the per-carrier account summary between the partners in mainkeys and those in
    ''' tp_keys: quantities in and out, multiplier-weighted values, saldos and price amounts,
    ''' optionally extended with stock.
    ''' </summary>
    Public Function GetKontoSaldoSQL(ByVal mainkeys As String, ByVal tp_keys As String, ByVal lt_keys As String, ByVal filterfelder As String, Optional ByVal datefilter As String = "", Optional ByVal WithBestand As Boolean = False)
        Dim SaldoMF As Integer
        ' Only Saldo and vSaldo are scaled by this sign; lt_price_saldo uses the raw difference
        ' times lt_price.
        SaldoMF = IIf(mdlDatenbank.Database.SettingsGetString("SaldoCalc") = "1", -1, 1)

        Dim SQLstring As String
        SQLstring = ""

        Dim SQLstringETO As String
        SQLstringETO = ""


        Dim i As Integer

        Dim auswertungskeys As String
        Dim lagekeys As String

        For i = 1 To 2

            auswertungskeys = IIf(i = 1, "1", "2")
            lagekeys = IIf(i = 1, "2", "1")

            ' datefilter and filterfelder follow the closing parenthesis directly, so each must be
            ' empty or begin with a connective. All three key lists must be non-empty.
            SQLstringETO = SQLstringETO & _
                String.Format("SELECT bewegungen.key AS key, bewegungen_kopf_key AS kopf_key, ladungstraeger.kurzbez AS lt_kurzbez, ladungstraeger.refno AS lt_refno, ladungstraeger.price lt_price, bewegungen.lt_key AS lt_key, tp{0}_lt AS Eingang, tp{1}_lt AS Ausgang, (tp{0}_lt * tp{0}_lt_multi) AS vEingang, (tp{1}_lt * tp{1}_lt_multi) AS vAusgang FROM bewegungen INNER JOIN ladungstraeger On ladungstraeger.key = bewegungen.lt_key INNER JOIN bewegungen_kopf On bewegungen_kopf.key = bewegungen.bewegungen_kopf_key WHERE bewegungen_kopf.tp{0}_key In (" & mainkeys & ") And bewegungen_kopf.tp{1}_key In (" & tp_keys & ") And bewegungen.lt_key In (" & lt_keys & ")" & datefilter & filterfelder, auswertungskeys, lagekeys)

            SQLstringETO = SQLstringETO & IIf(i = 1, " UNION ALL ", "")
        Next

        ' Example: Eingang 12 and Ausgang 5 at lt_price 2 give Saldo 7 (or -7 with SaldoCalc "1")
        ' and lt_price_saldo 14.
        SQLstring = "SELECT lt_kurzbez, lt_refno, lt_key, sum(Eingang) AS Eingang, sum(Ausgang) AS Ausgang, ((sum(eingang)-sum(ausgang)) * " & SaldoMF & ") AS Saldo, sum(vEingang) AS vEingang, sum(vAusgang) AS vAusgang, ((sum(veingang)-sum(vausgang)) * " & SaldoMF & ") AS vSaldo, (sum(Eingang)-sum(Ausgang)) * lt_price as lt_price_saldo, lt_price FROM (" & SQLstringETO & ") AS sum GROUP BY lt_kurzbez, lt_refno, lt_key, lt_price"

        If WithBestand = True Then
            Dim summinvalue As String
            summinvalue = ""
            ' When IsAuswertungGegenEinenTP accepts mainkeys, minvalue is added to the outer
            ' select, the stock subquery's select and its GROUP BY. The leading comma and trailing
            ' space let the same fragment fit all three places.
            If IsAuswertungGegenEinenTP(mainkeys) Then summinvalue = ", minvalue "
            ' Stock is summed per carrier across all partners in mainkeys and LEFT JOINed, so
            ' carriers without a stock row get 0 through COALESCE. Example: sumvalue 20, Eingang 5
            ' and Ausgang 8 give Bestand 17.
            SQLstring = "SELECT lt_kurzbez, lt_refno, lt_key, Eingang, Ausgang, Saldo, vEingang, vAusgang, vSaldo, lt_price, lt_price_saldo, ((COALESCE(sumvalue,0)+eingang)-ausgang) * lt_price as lt_price_bestand,((COALESCE(sumvalue,0)+Eingang)-Ausgang) AS Bestand " & summinvalue & "FROM (SELECT * FROM (" & SQLstring & ") AS mainsum LEFT JOIN (SELECT lt_key AS ltk, sum(value) AS sumvalue " & summinvalue & "FROM bestand WHERE tp_key In (" & mainkeys & ") GROUP BY lt_key" & summinvalue & ") AS bestand On bestand.ltk = mainsum.lt_key) AS final"
        End If

        Return SQLstring
    End Function

    ''' <summary>
    ''' Builds the detailed movement list between mainkeys and tp_keys. It has one row per movement
    ''' line and side, with carrier, counterpart, validation, resubmission and signature columns,
    ''' and applies no ordering.
    ''' </summary>
    Public Function GetKontoSQL(ByVal mainkeys As String, ByVal tp_keys As String, ByVal lt_keys As String)

        Dim filterfelder As String
        ' All three fragments come from the shared KontoFilter and are appended after the IN
        ' lists, so each must be empty or start with a connective.
        filterfelder = mdlDatenbank.Database.KontoFilter.GetFilterDatumAb() + mdlDatenbank.Database.KontoFilter.GetFilterDatumBis() + mdlDatenbank.Database.KontoFilter.GetFilterfelderSQL()

        Dim SQLstring As String
        SQLstring = ""


        Dim i As Integer

        Dim auswertungskeys As String
        Dim lagekeys As String

        For i = 1 To 2

            auswertungskeys = IIf(i = 1, "1", "2")
            lagekeys = IIf(i = 1, "2", "1")

            ' tauschpartner is joined on tp{1}_key, so its columns describe the counterpart of the
            ' evaluated side. The LEFT JOINs keep movements lacking validation, resubmission or
            ' signature, and hassignatur is then 0 because a NULL key fails the CASE test. A
            ' header with several resubmission or signature rows repeats its movement rows.
            SQLstring = SQLstring & String.Format("SELECT bewegungen_kopf.lock AS lock, bewegungen.key AS key, bewegungen.bewegungen_kopf_key AS kopf_key, bewegungen_kopf.zeit AS zeit, tp{0}_lt AS Eingang, tp{0}_lt_multi AS Eingang_multifaktor, tp{1}_lt AS Ausgang, tp{1}_lt_multi AS Ausgang_multifaktor, ladungstraeger.refno AS lt_refno, ladungstraeger.kurzbez AS lt_kurzbez, ladungstraeger.bez1 AS lt_bez1, ladungstraeger.bez2 AS lt_bez2, tauschpartner.kurzbez AS tp_kurzbez, tauschpartner.refno AS tp_refno, tauschpartner.bez1 AS tp_bez1, tauschpartner.bez2 AS tp_bez2, tauschpartner.strasse AS tp_strasse, tauschpartner.land AS tp_land, tauschpartner.plz AS tp_plz, tauschpartner.ort AS tp_ort, wiedervorlage.key AS wiedervorlage_key, wiedervorlage.wvtext AS wiedervorlage_wvtext, wiedervorlage.wvdatum AS wiedervorlage_wvdatum, valid_key, validated.create_user AS validated_create_user, validated.create_time AS validated_create_time, validated.bemerkung AS validated_bemerkung, CASE WHEN signaturen.key > 0 THEN 1 ELSE 0 END hassignatur, signaturen.signaturname AS signaturname, bewegungen_kopf.text AS text, bewegungen_kopf.belegnr AS belegnr, bewegungen.bemerkung AS bemerkung, bewegungen_kopf.create_user AS create_user, bewegungen_kopf.create_time AS create_time, bewegungen_kopf.edit_user AS edit_user, bewegungen_kopf.edit_time AS edit_time, bewegungen_kopf.userfield1 AS userfield1, bewegungen_kopf.userfield2 AS userfield2, bewegungen_kopf.userfield3 AS userfield3 FROM bewegungen INNER JOIN bewegungen_kopf On bewegungen_kopf.key = bewegungen.bewegungen_kopf_key INNER JOIN tauschpartner On tauschpartner.key = bewegungen_kopf.tp{1}_key INNER JOIN ladungstraeger On ladungstraeger.key = bewegungen.lt_key LEFT JOIN validated On validated.key = bewegungen.valid_key LEFT JOIN wiedervorlage On wiedervorlage.bewegung_kopf_key = bewegungen.bewegungen_kopf_key LEFT JOIN signaturen On signaturen.bewegungen_kopf_key = bewegungen.bewegungen_kopf_key WHERE bewegungen_kopf.tp{0}_key In (" & mainkeys & ") And bewegungen_kopf.tp{1}_key In (" & tp_keys & ") And bewegungen.lt_key In (" & lt_keys & ")" & filterfelder, auswertungskeys, lagekeys)

            SQLstring = SQLstring & IIf(i = 1, " UNION ALL ", "")
        Next

        Return SQLstring

    End Function


    ''' <summary>
    ''' Builds the resubmission list with both partners of each movement header. No two-pass union
    ''' is needed because both sides are joined separately, through tauschpartner1 and
    ''' tauschpartner2.
    ''' </summary>
    Public Function GetWVSQL()
        Dim SQLstring As String
        SQLstring = ""

        ' The WHERE on wiedervorlage.key rejects the NULLs the LEFT JOIN produces, so only headers
        ' with resubmission entries are returned, one row per entry.
        SQLstring = SQLstring & String.Format("SELECT wiedervorlage.key AS wiedervorlage_key, wiedervorlage.wvtext AS wiedervorlage_wvtext, wiedervorlage.wvdatum AS wiedervorlage_wvdatum, bewegungen_kopf.lock AS lock, bewegungen_kopf.key AS kopf_key, bewegungen_kopf.zeit AS zeit, tauschpartner1.kurzbez AS tp1_kurzbez, tauschpartner1.bez1 AS tp1_bez1, tauschpartner1.bez2 AS tp1_bez2, tauschpartner2.kurzbez AS tp2_kurzbez, tauschpartner2.bez1 AS tp2_bez1, tauschpartner2.bez2 AS tp2_bez2, bewegungen_kopf.text AS text, bewegungen_kopf.belegnr AS belegnr, bewegungen_kopf.userfield1 AS userfield1, bewegungen_kopf.userfield2 AS userfield2, bewegungen_kopf.userfield3 AS userfield3 FROM bewegungen_kopf INNER JOIN tauschpartner AS tauschpartner1 On tauschpartner1.key = bewegungen_kopf.tp1_key INNER JOIN tauschpartner AS tauschpartner2 On tauschpartner2.key = bewegungen_kopf.tp2_key LEFT JOIN wiedervorlage On wiedervorlage.bewegung_kopf_key = bewegungen_kopf.key WHERE wiedervorlage.key > 0")
        Return SQLstring
    End Function

    ''' <summary>
    ''' Builds evaluation movement rows between mainkeys and tp_keys. main_tp_key and
    ''' selected_tp_key show which side each row was counted for, the V columns multiply each
    ''' quantity by its multiplier, and signaturimg carries the signature.
    ''' </summary>
    Public Function GetAuswertungSQL(ByVal mainkeys As String, ByVal tp_keys As String, ByVal lt_keys As String, ByVal filterdatumbis As String, ByVal FilterString As String)

        Dim SQLstring As String
        SQLstring = ""

        Dim i As Integer

        Dim auswertungskeys As String
        Dim lagekeys As String

        ' FilterString and then filterdatumbis follow the lt_key list. Both must be empty or start
        ' with a connective, and neither may contain curly braces, since String.Format runs over
        ' the whole text.
        For i = 1 To 2

            auswertungskeys = IIf(i = 1, "1", "2")
            lagekeys = IIf(i = 1, "2", "1")

            'Neues Auswertungssystem
            SQLstring = SQLstring & String.Format("SELECT bewegungen.key AS key, bewegungen.bewegungen_kopf_key AS kopf_key,  bewegungen_kopf.zeit AS zeit, tp{0}_lt AS Eingang, tp{0}_lt_multi AS Eingang_multifaktor, (tp{0}_lt * tp{0}_lt_multi) AS VEingang, tp{1}_lt AS Ausgang, tp{1}_lt_multi AS Ausgang_multifaktor, (tp{1}_lt * tp{1}_lt_multi) AS VAusgang, bewegungen_kopf.tp{0}_key AS main_tp_key, bewegungen_kopf.tp{1}_key AS selected_tp_key, bewegungen.lt_key AS lt_key, bewegungen_kopf.text AS text, bewegungen_kopf.belegnr AS belegnr, bewegungen.bemerkung AS bemerkung, bewegungen_kopf.userfield1 AS userfield1, bewegungen_kopf.userfield2 AS userfield2, bewegungen_kopf.userfield3 AS userfield3, bewegungen_kopf.create_user AS create_user, bewegungen_kopf.create_time AS create_time, bewegungen_kopf.edit_user AS edit_user, bewegungen_kopf.edit_time AS edit_time, signaturen.signaturname AS signaturname, signaturen.signatur AS signaturimg FROM bewegungen INNER JOIN bewegungen_kopf ON bewegungen_kopf.key = bewegungen.bewegungen_kopf_key LEFT JOIN signaturen ON signaturen.bewegungen_kopf_key = bewegungen.bewegungen_kopf_key WHERE bewegungen_kopf.tp{0}_key In ( " & mainkeys & ") And bewegungen_kopf.tp{1}_key In (" & tp_keys & ") And bewegungen.lt_key In (" & lt_keys & ")" & FilterString & filterdatumbis, auswertungskeys, lagekeys)

            SQLstring = SQLstring & IIf(i = 1, " UNION ALL ", "")
        Next

        Return SQLstring

    End Function


    ''' <summary>
    ''' Builds a query of partner and carrier pairs with a positive minvalue in bestand whose stock,
    ''' plus movements up to the KontoFilter end date, falls below minvalue plus one.
    ''' </summary>
    Public Function GetMeldebestandSQL()

        Dim datefilter_bis As String
        ' The filter is inserted just before GROUP BY with no space after it, so a non-empty
        ' filter must end with a space.
        datefilter_bis = mdlDatenbank.Database.KontoFilter.GetFilterDatumBis()

        Dim SQLstringETO As String
        SQLstringETO = ""

        Dim i As Integer
        Dim auswertungskeys As String
        Dim lagekeys As String
        For i = 1 To 2

            auswertungskeys = IIf(i = 1, "1", "2")
            lagekeys = IIf(i = 1, "2", "1")

            ' Each pass already sums per partner and carrier. Counterparts are limited to
            ' tauschpartner rows with killed = 0 and inaktiv = 0, so movements with other partners
            ' are left out.
            SQLstringETO = SQLstringETO & String.Format("SELECT bewegungen_kopf.tp{0}_key AS tp_key, bewegungen.lt_key AS lt_key, Sum(tp{0}_lt) AS subSumEingang, Sum(tp{1}_lt) AS subSumAusgang FROM bewegungen INNER JOIN bewegungen_kopf On bewegungen_kopf.key = bewegungen.bewegungen_kopf_key WHERE bewegungen_kopf.tp{0}_key In (SELECT tp_key FROM bestand WHERE minvalue > 0) And bewegungen_kopf.tp{1}_key In (SELECT key FROM tauschpartner WHERE killed = 0 And inaktiv = 0) And bewegungen.lt_key In (SELECT lt_key FROM bestand WHERE minvalue > 0) " & datefilter_bis & "GROUP BY tp_key, lt_key ", auswertungskeys, lagekeys)

            SQLstringETO = SQLstringETO & IIf(i = 1, " UNION ALL ", "")
        Next

        Dim SQLstring As String
        ' The union gives up to two rows per pair, which are summed again. The INNER JOIN drops
        ' pairs missing from bestand, and pairs without any movement never appear. Example: value
        ' 100, incoming 30 and outgoing 125 give 5; minvalue 5 leaves 0 and the pair is listed,
        ' while minvalue 4 leaves 1 and it is not.
        SQLstring = "SELECT * FROM (SELECT Sums.tp_key, Sums.lt_key, bestand.value + Sum(subSumEingang) - Sum(subSumAusgang) AS value, bestand.minvalue AS minvalue FROM (" & SQLstringETO & ") AS Sums INNER JOIN bestand On bestand.lt_key = Sums.lt_key And bestand.tp_key = Sums.tp_key GROUP by Sums.lt_key, Sums.tp_key, bestand.value, bestand.minvalue) AS Final WHERE value-minvalue < 1"
        Return SQLstring

    End Function

End Module
