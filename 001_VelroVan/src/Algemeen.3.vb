' Builds the program's table of user-interface texts, indexed by number, and keeps it in step with
' a plain-text translation file in the configuration directory. LAADTEKST fills the shared TEKSTEN
' array with built-in Dutch defaults and creates the file from them when it is missing. It then
' reads the file back so that any edited entry replaces its default, and regenerates the file when
' the program file is newer. Each entry sits on one line as a four-digit index, an equals sign and
' the text, with line breaks encoded as the six-character [CRLF] marker. File names are appended
' directly to gsDirConfig and gsDirProgram, so both must be set, each ending in a directory
' separator, before the call. gbStartFromService and gbShow decide how a read failure is reported.
Imports System.Configuration.Install
Imports System.IO
Imports System.Data.OleDb
Imports System.Text
Imports System.Data.Common
Imports System.Threading
Imports System.Runtime.InteropServices
Imports MySql.Data.MySqlClient
Imports System.Net.WebRequestMethods
Imports System.ServiceProcess
Imports Microsoft.Win32
Imports System.Windows.Forms

Partial Module Algemeen

#Region "Teksten"
    ''' <summary>
    ''' Fills TEKSTEN with the built-in Dutch texts, then overlays them with the entries from
    ''' VelroVan_translation.dat in gsDirConfig. The file is written from the defaults when it does
    ''' not exist. It is rewritten from the merged table when the program file's creation time is
    ''' later than the file's. IERR is only ever set to 1, when the file cannot be opened or read;
    ''' on success it keeps whatever value the caller passed in.
    ''' </summary>
    Public Sub LAADTEKST(ByRef IERR As Integer)
        Dim THULP As String
        Dim N As Integer
        Dim I As Integer, K As Integer
        ' MAXTAAL bounds both the array and the indices accepted from the file. Every default
        ' index assigned below must stay at or under it. An assignment past the bound throws
        ' IndexOutOfRangeException outside any Try and aborts the whole load. The four-digit keys
        ' written to the file also rely on it staying below 10000.
        Dim MAXTAAL As Integer = 3200

        ' ReDim discards any earlier table and creates slots 0 to 3200, all Nothing. Slot 0 and
        ' every index skipped below stay Nothing. The write loops start at 1 and drop such slots,
        ' because Trim turns Nothing into an empty string.
        ReDim TEKSTEN(MAXTAAL)
        ' Index numbers are the link between the rest of the program and the keys in the
        ' translation file, so an existing text must keep its number. Renumbering would make a
        ' saved file overlay the wrong text.
        TEKSTEN(1) = "RALVORIA server"
        TEKSTEN(2) = "Deze software is eigendom van Voorbeeld Systemen B.V. Uitsluitend voor geregistreerde gebruikers."
        TEKSTEN(3) = "Inspecteur info"
        TEKSTEN(4) = "Inspectieresultaat ontvangen"
        TEKSTEN(5) = "Geen toegang tot"
        TEKSTEN(6) = "Applicatie is al opgestart"
        TEKSTEN(7) = "Annuleren"
        TEKSTEN(8) = "OK"
        TEKSTEN(9) = "Informatie"
        TEKSTEN(10) = "Bestand"
        TEKSTEN(11) = "Afsluiten"
        TEKSTEN(12) = "Configuratie"
        TEKSTEN(13) = "Instellingen"
        TEKSTEN(14) = "Info"
        TEKSTEN(15) = "Server"
        TEKSTEN(16) = "RALVORIA server sluiten?"
        TEKSTEN(17) = "Inspecteurs"
        TEKSTEN(18) = "Voortgang"
        TEKSTEN(19) = "Inspectieronden"
        ' This slot is addressed through the PPCTIMEOUT constant instead of a literal, so its
        ' position follows that constant. If its value equals another index assigned in this sub,
        ' whichever assignment runs later decides the default text.
        TEKSTEN(PPCTIMEOUT) = "Pocket PC's"
        TEKSTEN(21) = "Paden"
        TEKSTEN(22) = "Locatie database:"
        TEKSTEN(23) = "Gebruik IP adres:"
        TEKSTEN(24) = "FTP poort:"
        TEKSTEN(25) = "Notificatie poort:"
        TEKSTEN(26) = "Selecteer config map LRS Manager"
        TEKSTEN(27) = "Selecteer inspectie map:"
        TEKSTEN(28) = "Liften"
        TEKSTEN(29) = "Verbinding met Pocket PC"
        TEKSTEN(30) = "Locatie mappen voor uitwisselen bestanden"
        TEKSTEN(31) = "Licentie"
        TEKSTEN(32) = "Selecteer tabel/query:"
        TEKSTEN(33) = "Opmaak kolommen:"
        TEKSTEN(34) = "Opmaak extra info:"
        TEKSTEN(35) = "IP adres voor communicatie met Pocket PC's"
        TEKSTEN(36) = "Poort voor communicatie met Pocket PC's"
        TEKSTEN(37) = "Poort voor FTP met Pocket PC's"
        TEKSTEN(38) = "Selecteer database"
        TEKSTEN(39) = "Acces database bestanden"
        TEKSTEN(40) = "Objecten database"
        ' 43 is in English while its neighbours are Dutch; the file overlay treats it like any
        ' other entry, so it can be replaced there without a code change.
        TEKSTEN(43) = "No valid database selected"
        TEKSTEN(44) = "Gebruikte kleuren voor weergave History moeten uniek zijn!"

        TEKSTEN(50) = "Wacht op toegang tot"
        TEKSTEN(51) = "Toegang tot"
        TEKSTEN(52) = "hersteld"

        ' The texts from 60 to 69 are licence-check messages. Several of them begin or end
        ' mid-sentence: 60 ends in an equals sign, and 68 and 69 are two halves of one sentence.
        ' They only read correctly when joined with other text, so a translation has to keep that
        ' shape and its trailing words.
        TEKSTEN(60) = "RALVORIA Server-licentie kon niet gevonden worden op defaultschijf (VerProt status code ="
        TEKSTEN(61) = "Dit programma is niet volledig geinstalleerd! Bel RALVORIA (0123 456789)"
        TEKSTEN(62) = "RALVORIA Server is niet volledig geinstalleerd! Bel RALVORIA (0123 456789)"
        TEKSTEN(63) = "Dit programma is geblokkeerd. Bel RALVORIA voor verlenging (0123 456789)."
        TEKSTEN(64) = "Fout tijdens datum controle. Bel RALVORIA (0123 456789)."
        TEKSTEN(65) = "NetLimit fout! Bel RALVORIA (0123 456789): code"
        TEKSTEN(66) = "Maximum aantal gebruikers is bereikt."
        TEKSTEN(67) = "Hierna wordt dit programma geblokkeerd. Bel RALVORIA voor verlenging (0123 456789)."
        TEKSTEN(68) = "Hierna is dit programma nog"
        TEKSTEN(69) = "keer te gebruiken. Bel RALVORIA voor verlenging (0123 456789)."

        ' The [CRLF] markers stay literal in TEKSTEN at this point. When the file is missing they
        ' are written out unchanged, and only the read loop further down turns each marker into a
        ' real line break.
        TEKSTEN(75) = "Copyright Voorbeeld Systemen B.V.[CRLF]Voorbeeldstraat 1, 1234 AB, VOORBEELDSTAD[CRLF]Tel: 0123 456789, Fax: 0123 456780, www.voorbeeldsystemen.example"

        ' Doubled [CRLF] markers become two consecutive line breaks after reading, which leaves an
        ' empty line between paragraphs in the displayed text.
        TEKSTEN(76) = "RALVORIA server is een standaard systeem waarmee u inspecties / inspectieronden kunt verzenden en ophalen naar PocketLRS. Het systeem zorgt voor de communicatie met PocketLRS en de export van gegevens.[CRLF][CRLF]LRS server is onderdeel van de PocketLRS suite en is eigendom van Voorbeeld Systemen B.V. te Voorbeeldstad Nederland."
        TEKSTEN(77) = "Het gebruik van dit pakket is alleen toegestaan aan geregistreerde gebruikers die in bezit zijn van een (mede) door Voorbeeld Systemen B.V. ondertekende licentieovereenkomst. Bij onduidelijkheden hierover vragen wij u contact op te nemen met Voorbeeld Systemen B.V.  tel: +31 (0)123 456789."

        TEKSTEN(78) = "Extra informatie"
        TEKSTEN(79) = "Geen Pocket PC verbinding mogelijk door Active Sync"
        TEKSTEN(81) = "Database : leesfout"
        TEKSTEN(82) = "Afsluiten zonder opslaan?"
        TEKSTEN(83) = "Database : Tabel of kolom bestaat niet"

        ' 91 repeats the text of 1, and other words recur under different numbers, such as
        ' Verwijderen at 108, 163, 280, 363 and 421. Each index is independent, so a translation
        ' has to change every copy; editing one line in the file leaves the others untouched.
        TEKSTEN(91) = "RALVORIA server"
        TEKSTEN(92) = "Programma map gewijzigd"
        TEKSTEN(93) = "Log bestand aangemaakt"
        TEKSTEN(95) = "Poorten mogen niet gelijk zijn"
        TEKSTEN(96) = "Locatie Log-bestanden:"
        TEKSTEN(97) = "Data te versturen:"
        TEKSTEN(98) = "Algemeen"

        TEKSTEN(99) = "Definitie tabel of querry"
        TEKSTEN(100) = "Voer de naam van een tabel of querry in"
        TEKSTEN(101) = "Definitie weergave opmaak"
        ' Square-bracketed column names in these help texts are not the [CRLF] sequence, so the
        ' read loop leaves them as they are; only that exact six-character marker is converted.
        TEKSTEN(102) = "Gebruik van vrije tekst is toegestaan. Plaats eventuele kolomnamen tussen blokhaken.[CRLF][CRLF]voorbeeld: [CRLF] tekst [KOLOMNAAM], [KOLOMNAAM]"
        TEKSTEN(103) = "Plaats kolomnamen tussen blokhaken.[CRLF][CRLF]voorbeeld: [CRLF] [KOLOMNAAM][KOLOMNAAM]"

        TEKSTEN(104) = "Opmaak informatie over liften op scherm"
        TEKSTEN(105) = "Opmaak naam en aanvulling inspectieronde"
        TEKSTEN(106) = "Toevoegen"
        TEKSTEN(107) = "Wijzigen"
        TEKSTEN(108) = "Verwijderen"
        TEKSTEN(109) = "Invoer opmaak"
        TEKSTEN(110) = "Item nummer"
        TEKSTEN(111) = "Voer een itemnummer in"
        TEKSTEN(112) = "Opmaak naam inspectie:"
        TEKSTEN(113) = "Definitie opmaak bestandsnaam"
        TEKSTEN(114) = "Gebruik van vrije tekst is toegestaan. Plaats eventuele kolomnamen tussen blokhaken. Gebruik bijzonder code '[ISP]' voor de naam van de originele inspectieronde.[CRLF]voorbeeld: tekst_[KOLOMNAAM]_[ISP]"
        TEKSTEN(115) = "De geselecteerde inspecteur is niet gedefinieerd als inspecteur in LRS manager! Pas zonodig de configuratie van LRS Manager aan om deze inspecteur toe te voegen."
        TEKSTEN(116) = "Inspecteur"
        TEKSTEN(117) = "niet beschikbaar vanuit LRS manager."

        TEKSTEN(118) = "Geen inspectieronde geselecteerd"
        TEKSTEN(119) = "Geen lift geselecteerd"
        TEKSTEN(120) = "Geen inspecteur geselecteerd"
        TEKSTEN(121) = "Opmaak en/of tekst"
        TEKSTEN(122) = "Verzend"
        TEKSTEN(123) = "Kan geen verbinding maken"
        TEKSTEN(124) = "Verbindingsfout"
        TEKSTEN(125) = "project verzonden"
        TEKSTEN(126) = "Ontvang"
        TEKSTEN(127) = "Bestandsfout in"
        TEKSTEN(128) = "Pocket PC is een inspectie aan het verzenden. Wacht tot deze actie afgerond is."

        ' 141 is the index passed to TEKST in the Catch further down when the translation file
        ' cannot be opened or read. Its meaning has to stay fixed for that error path to make
        ' sense.
        TEKSTEN(141) = "Vertaalbestand kan niet geopend worden!"
        TEKSTEN(142) = "Data en/of configuratie en/of mappen kunnen niet gemaakt worden!"
        TEKSTEN(143) = "Het INI-bestand"
        TEKSTEN(144) = "bestaat niet![CRLF][CRLF]U kunt deze nu direct voor de eerste maal aanmaken."

        TEKSTEN(145) = "U dient het programma te herstarten om van de gewijzigde instellingen gebruik te maken.[CRLF][CRLF]Het programma wordt nu gesloten!"
        TEKSTEN(146) = "De map met de configuratiebestanden van LRS Manager"
        TEKSTEN(147) = "is niet te vinden![CRLF][CRLF]Corrigeer dit en probeer opnieuw."
        TEKSTEN(148) = "De map voor uitwisseling van bestanden met de Pocket PC programma's"
        TEKSTEN(149) = "Ontvangen resultaten:"

        TEKSTEN(150) = "De map voor het tijdelijk plaatsen van ontvangen data van de Pocket PC's programma's"
        TEKSTEN(151) = "Selecteer map voor ontvangen data"
        TEKSTEN(152) = "Selecteer map voor plaatsen van te ontvangen data en resultaten"
        TEKSTEN(153) = "Selecteer de map waar de data wordt geplaatst die verstuurd moet worden"
        TEKSTEN(154) = "Selecteer de database die gebruikt moet worden voor de aanvullende informatie"
        TEKSTEN(155) = "Selecteer de Tabel of Query uit de database met de informatie voor het tonen van de lijst met liften"
        TEKSTEN(156) = "Selecteer de map waar de Log-bestanden van RALVORIA Server geplaatst moeten worden"
        TEKSTEN(157) = "Geef codering voor de informatie over de liften in het overzicht op het scherm"
        TEKSTEN(158) = "Geef codering voor de informatie over de liften na dubbelklikken van een lift in het overzicht"
        TEKSTEN(159) = "Geef codering hoe de naam van de basis inspectieronde aangepast moet worden voor een geselecteerde lift bij overzetten"
        TEKSTEN(160) = "Toevoegen liftinfo:"
        TEKSTEN(161) = "Definieer in 1 of meer regels of en welke liftinformatie aan informatieschermen uit de inspectieronde moet worden toegewezen"
        TEKSTEN(162) = "De map voor het verwerken van te verzenden data"
        TEKSTEN(163) = "Verwijderen"
        TEKSTEN(164) = "Weet u zeker dat u de inspectieronde"
        TEKSTEN(165) = "wilt verwijderen?"
        TEKSTEN(166) = "Verwijder de geselecteerde inspectieronde. Blijft wel beschikbaar in LRS Manager!"
        TEKSTEN(167) = "Toon gegevens"
        TEKSTEN(168) = "Toon aanvullende gegevens van het object"
        TEKSTEN(169) = "Toon aanvullende gegevens van de inspecteur"
        TEKSTEN(170) = "Voeg inspecteur toe"
        TEKSTEN(171) = "Voeg de inspecteur toe aan de lijst met inspecteurs via LRS Manager"

        TEKSTEN(172) = "Aangemeld:"
        TEKSTEN(173) = "Aangemeld onbekende inspecteur:"
        TEKSTEN(174) = "Afgemeld:"
        TEKSTEN(175) = "Start RALVORIA Server"
        TEKSTEN(176) = "Start ontvangen project"
        TEKSTEN(177) = "Verversen"
        TEKSTEN(178) = "Overzicht inspectieronden opnieuw aanmaken"

        TEKSTEN(179) = "Voortgang"
        TEKSTEN(180) = "Versturen inspectieronden"
        TEKSTEN(181) = "Voltooid"
        TEKSTEN(182) = "Verwijder bestanden"
        TEKSTEN(183) = "Verwerk barcodes"
        TEKSTEN(184) = "Maak bestanden aan"
        TEKSTEN(185) = "Voorbereiden verzenden"
        TEKSTEN(186) = "Inpakken bestanden"
        TEKSTEN(187) = "Ontvangst data timed out voor"
        TEKSTEN(188) = "Verbindingsfout tijdens ontvangen van"
        TEKSTEN(189) = "Open database"
        TEKSTEN(190) = "Open scherm"
        TEKSTEN(191) = "Versie"

        TEKSTEN(192) = "Wacht op herhaling verzenden poging"
        TEKSTEN(193) = "niet correct verzonden"
        TEKSTEN(194) = "inspectie"
        TEKSTEN(195) = "Correcte ontvangst inspectieronden bevestigd"
        TEKSTEN(196) = "Melding: bestanden niet correct ontvangen"

        ' This text contains accented characters. The file is written and read with
        ' Encoding.Default, the system code page, so such characters round-trip only while the
        ' file keeps that encoding. The StreamReader constructor used below still honours a byte
        ' order mark, so a file saved as UTF-8 with a BOM also reads correctly.
        TEKSTEN(197) = "Er moet tenminste één geldige inspecteur/veldwerker zijn gedefinieerd in INSPECTORS.INI![CRLF][CRLF]Pas dit aan en probeer opnieuw."
        TEKSTEN(198) = "Verzonden gegevens"
        TEKSTEN(199) = "Ontvangen resultaten"
        TEKSTEN(200) = "Pocket LRS Inspecties"
        TEKSTEN(201) = "BST Veldwerk"
        TEKSTEN(202) = "Asbest inventarisaties"
        TEKSTEN(203) = "Toewijzen"
        TEKSTEN(204) = "Veldwerkers"
        TEKSTEN(205) = "BST bestanden"
        TEKSTEN(206) = "Asbest inspecteurs"
        TEKSTEN(207) = "Asbest inventarisatiebestanden"

        TEKSTEN(220) = "Geen BST-bestanden geselecteerd"
        TEKSTEN(221) = "Geen veldwerker geselecteerd"
        TEKSTEN(222) = "Geen Asbest-bestanden geselecteerd"
        TEKSTEN(223) = "Geen inspecteur geselecteerd"

        TEKSTEN(230) = "Aangemelde veldwerker"
        TEKSTEN(231) = "Aangemelde asbest inventariseerder"
        TEKSTEN(232) = "Aangemelde inspecteur"
        TEKSTEN(233) = "niet geaccepteerd door RALVORIA Server. Onbekende naam"

        TEKSTEN(240) = "Selecteer map met data van Pocket LRS dat verstuurd moet worden"
        TEKSTEN(241) = "Selecteer map met data van MiRaS BST Office dat verstuurd moet worden"
        TEKSTEN(242) = "Selecteer map met data van ProBIS Asbest dat verstuurd moet worden"
        TEKSTEN(243) = "Selecteer map waar ontvangen data voor Pocket LRS geplaatst moet worden"
        TEKSTEN(244) = "Selecteer map waar ontvangen data voor MiRaS BST Office geplaatst moet worden"
        TEKSTEN(245) = "Selecteer map waar ontvangen data voor ProBIS Asbest geplaatst moet worden"
        TEKSTEN(246) = "Te versturen data van programma's"
        TEKSTEN(247) = "Plaatsen ontvangen resultaten"
        TEKSTEN(248) = "Locatie Database"
        TEKSTEN(249) = "Pocket LRS:"
        TEKSTEN(250) = "MiRaS BST Office:"
        TEKSTEN(251) = "ProBIS Asbest:"
        TEKSTEN(252) = "Map waarin ontvangen data van Pocket LRS geplaatst moet worden"
        TEKSTEN(253) = "Map waarin ontvangen data van MiRaS BST Office geplaatst moet worden"
        TEKSTEN(254) = "Map waarin ontvangen data van ProBIS Asbest geplaatst moet worden"
        TEKSTEN(255) = "Map waarin te versturen data van Pocket LRS aanwezig is"
        TEKSTEN(256) = "Map waarin te versturen data van MiRaS BST Office aanwezig is"
        TEKSTEN(257) = "Map waarin te versturen data van ProBIS Asbest aanwezig is"
        TEKSTEN(258) = "RALVORIA Server log bestand"
        TEKSTEN(259) = "De map voor het plaatsen van de log files"
        TEKSTEN(260) = "Selecteer map voor Log-bestanden RALVORIA Server"

        TEKSTEN(261) = "Pocket LRS"
        TEKSTEN(262) = "BST CE Plus"
        TEKSTEN(263) = "ProBIS Asbest"
        TEKSTEN(264) = "De map voor het wegschrijven van de resultaten voor Pocket LRS"
        TEKSTEN(265) = "De map waar de inspectiedefinities gevonden kunnen worden voor Pocket LRS"
        TEKSTEN(266) = "Het geconfigureerde databasebestand met objecten"
        TEKSTEN(267) = "De map voor het wegschrijven van de resultaten voor BST CE Plus"
        TEKSTEN(268) = "De map waar de te verzenden BST bestanden staan voor BST CE Plus"
        TEKSTEN(269) = "De map voor het wegschrijven van de resultaten voor ProBIS Asbest"
        TEKSTEN(270) = "De map waar de te versturen ASB bestanden staan voor ProBIS Asbest"
        TEKSTEN(271) = "Weet u zeker dat u het BST CE Plus project"
        TEKSTEN(272) = "Weet u zeker dat u het ProBIS Asbest project"
        TEKSTEN(273) = "resultaten ontvangen"

        TEKSTEN(274) = "softwaretype"
        TEKSTEN(275) = "Er is momenteel geen verbinding met internet! Melding:"
        TEKSTEN(276) = "Verbinding met internet beschikbaar"

        TEKSTEN(277) = "Definitie Inspecteurs/Veldwerkers/Inventariseerders"
        TEKSTEN(278) = "Toevoegen"
        TEKSTEN(279) = "Wijzigen"
        TEKSTEN(280) = "Verwijderen"
        TEKSTEN(281) = "Definitie Inspecteur/Veldwerker/Inventariseerder"
        TEKSTEN(282) = "Naam inspecteur:"
        TEKSTEN(283) = "Nick name:"
        TEKSTEN(284) = "Omschrijving:"
        TEKSTEN(285) = "Adres:"
        TEKSTEN(286) = "Postcode:"
        TEKSTEN(287) = "Plaats:"
        TEKSTEN(288) = "E-mail adres:"
        TEKSTEN(289) = "Telefoon:"
        TEKSTEN(290) = "Faxnummer:"

        TEKSTEN(291) = "Geauthoriseerd:"
        TEKSTEN(292) = "Pocket LRS"
        TEKSTEN(293) = "BST CE Plus"
        TEKSTEN(294) = "ProBIS Asbest/ProBIS Asbest Eindcontrole"

        TEKSTEN(295) = "Annuleren"
        TEKSTEN(296) = "Doorvoeren"

        TEKSTEN(297) = "Naam van de inspecteur moet verplicht ingevoerd zijn"
        TEKSTEN(298) = "Nick Name van de inspecteur moet verplicht ingevoerd zijn"
        TEKSTEN(299) = "Omschrijving voor de inspecteur moet verplicht ingevoerd zijn"
        TEKSTEN(300) = "E-mail adres van inspecteur moet verplicht ingevoerd zijn"

        TEKSTEN(301) = "Weet u zeker dat u"
        TEKSTEN(302) = "wilt verwijderen en de gegevens verloren wilt laten gaan?"

        TEKSTEN(303) = "Configmap LRS Manager:"
        TEKSTEN(304) = "Map waarin configuratiebestanden van LRS Manager zich bevinden"
        TEKSTEN(305) = "Selecteer map configuratie LRS Manager"

        TEKSTEN(306) = "Kleuren historie verzenden/ontvangen"
        TEKSTEN(307) = "Te gebruiken kleuren:"
        TEKSTEN(308) = "Dubbelklik de tekst om de kleur te veranderen"
        TEKSTEN(309) = "Historie Verzenden: nog niet verzonden"
        TEKSTEN(310) = "Historie Verzenden: verzonden maar nog geen resultaten ontvangen"
        TEKSTEN(311) = "Historie Verzenden: resultaten ontvangen"
        TEKSTEN(312) = "Historie Resultaten: resultaten ontvangen maar nog niet verwerkt"
        TEKSTEN(313) = "Historie Resultaten: resultaten ontvangen"

        TEKSTEN(314) = "Log-bestanden"
        TEKSTEN(315) = "Logbestanden"
        TEKSTEN(316) = "Beschikbare log-bestanden"
        TEKSTEN(317) = "Afdrukken"
        TEKSTEN(318) = "Error log informatie weglaten"

        TEKSTEN(319) = "Inhoud log-bestand"
        TEKSTEN(320) = "Overzicht log-bestand"
        TEKSTEN(321) = "vervolg"

        TEKSTEN(322) = "Historie opschonen"
        TEKSTEN(323) = "Automatisch opschonen:"
        TEKSTEN(324) = "Overzicht Verzonden na"
        TEKSTEN(325) = "Overzicht Ontvangen na"
        TEKSTEN(326) = "dagen"
        TEKSTEN(327) = "Voer opschonen uit bij opstarten RALVORIA Server"
        TEKSTEN(328) = "Opschonen historie"

        TEKSTEN(329) = "Sluiten RALVORIA Server"
        TEKSTEN(330) = "Reden afsluiten RALVORIA Server"
        TEKSTEN(331) = "Voer de reden in dat RALVORIA Server is afgesloten en opnieuw moet worden opgestart"
        TEKSTEN(332) = "Geef uw naam:"
        TEKSTEN(333) = "Geef reden voor laatste keer afsluiten RALVORIA Server:"
        TEKSTEN(334) = "Starten"
        TEKSTEN(335) = "Naam moet ingevuld zijn!"
        TEKSTEN(336) = "Reden voor het laatste keer afsluiten moet ingevuld zijn!"
        TEKSTEN(337) = "Opschonen historie lijsten"

        TEKSTEN(338) = "Diverse instellingen"
        TEKSTEN(339) = "Modus objectdatabase:"
        TEKSTEN(340) = "Faciliteit objectendatabase uitschakelen"
        TEKSTEN(341) = "Schakel de faciliteit voor de objectendatabase uit, ook als deze via de licentie actief is!"
        TEKSTEN(342) = "Andere versie van RALVORIA Server actief"

        TEKSTEN(343) = "Er is al een andere versie van RALVORIA Server actief! Meer versies van RALVORIA Server gelijktijdig kan fouten geven als dezelfde poortinstellingen worden gebruikt![CRLF][CRLF]Wilt u het programma toch opstarten?"
        TEKSTEN(344) = "Geen communicatie mogelijk! Controleer poort- en ander communicatieinstellingen"
        TEKSTEN(345) = "Er is geen communicatie mogelijk![CRLF][CRLF]Het uitluisteren is niet te starten, mogelijk draait een andere versie van RALVORIA Server gelijktijdig op dezelfde poort!"

        TEKSTEN(346) = "type software"
        TEKSTEN(347) = "voor"
        TEKSTEN(348) = "niet geaccepteerd door RALVORIA Server."

        TEKSTEN(349) = "Overzicht verversen"
        TEKSTEN(350) = "Maak het overzicht met objecten opnieuw aan"
        TEKSTEN(351) = "Overige instellingen"
        TEKSTEN(352) = "Objectoverzicht verversen elke:"
        TEKSTEN(353) = "Ververs het overzicht met objecten automatisch elke n minuten. Waarde 0 schakelt het automatisch verversen uit"

        TEKSTEN(354) = "De map voor het plaatsen van de wijzigingen/opmerkingen"
        TEKSTEN(355) = "Locatie wijziging-bestanden:"
        TEKSTEN(356) = "Selecteer de map waar de Wijziging/Opmerking-bestanden van RALVORIA Server geplaatst moeten worden"
        TEKSTEN(357) = "Selecteer map voor Wijziging/Opmerking-bestanden RALVORIA Server"

        TEKSTEN(358) = "Wijziging/Opmerking ontvangen"
        TEKSTEN(359) = "Wijziging/Opmerking-bestanden"
        TEKSTEN(360) = "Wijziging/Opmerking-bestanden"
        TEKSTEN(361) = "Beschikbare Wijziging/Opmerking-bestanden"
        TEKSTEN(362) = "Inhoud Wijziging/Opmerkingbestand"
        TEKSTEN(363) = "Verwijderen"
        TEKSTEN(364) = "Datum invoer:"
        TEKSTEN(365) = "Tijdstip invoer:"
        TEKSTEN(366) = "Ingevoerd door:"
        TEKSTEN(367) = "Overzicht Wijziging/Opmerking-bestand"
        TEKSTEN(368) = "Weet u zeker dat u het Wijziging/Opmerking-bestand"
        TEKSTEN(369) = "wilt verwijderen?"
        TEKSTEN(370) = "Wilt u het bestand ook verwijderen uit de map van het ontvangende programma?"
        TEKSTEN(371) = "Map niet beschikbaar:"
        TEKSTEN(372) = "Map opnieuw beschikbaar:"

        TEKSTEN(373) = "Techniek historische waarden:"
        TEKSTEN(374) = "Bepaal welke techniek gebruikt moet worden voor toewijzing van historische waarden aan parameters"
        TEKSTEN(375) = "Toewijziging op basis volledige ID van Parameter (Ronde-MP-Para)"
        TEKSTEN(376) = "Toewijziging op basis individuele ID van Parameter"
        TEKSTEN(377) = "Toewijziging op basis waarde in veld CODE van Parameter"

        TEKSTEN(378) = "E-mail"
        TEKSTEN(379) = "Eén of meer E-mail adressen moeten verplicht ingevoerd zijn!"
        TEKSTEN(380) = "De volgende wijziging/opmerking is ontvangen van inspecteur"
        TEKSTEN(381) = "Wijzigingsformulier Pocket LRS van inspecteur"
        TEKSTEN(382) = "Eén of meer E-mail adressen zijn geen correcte geformuleerde e-mail adressen! Pas dit aan en probeer opnieuw."

        TEKSTEN(383) = "Direct versturen wijzigingsformulieren"
        TEKSTEN(384) = "Opties:"
        TEKSTEN(385) = "Wijzigingsformulieren direct versturen naar e-mail ontvanger na ontvangst"
        TEKSTEN(386) = "Verstuur ontvangen Wijzigingsformulier uit het veld direct naar de geconfigureerde e-mail adressen"
        TEKSTEN(387) = "Verwijderen wijzigingsformulieren na versturen"
        TEKSTEN(388) = "Verwijder wijzigingsformulieren direct nadat ze zijn verstuurd aan de e-mail ontvangers. Let op: zijn dan niet meer beschikbaar voor RALVORIA Server en LRS Manager!"
        TEKSTEN(389) = "Verzenden aan (adressen):"
        TEKSTEN(390) = "Voer e-mail adressen in waarnaar de wijzigingsformulieren verstuurd moeten worden. Meerdere adressen scheiden door ;"
        TEKSTEN(391) = "en namen:"
        TEKSTEN(392) = "Voer namen van de ontvangers in in dezelfde volgorde als u de e-mail adressen heeft ingevoerd. Namen scheiden door ;"
        TEKSTEN(393) = "Algemene instelling tbv e-mail verzending"
        TEKSTEN(394) = "SMTP:"
        TEKSTEN(395) = "Geef het adres van de SMTP server die gebruikt moet worden"
        TEKSTEN(396) = "Poort:"
        TEKSTEN(397) = "Geef de poort voor de SMTP server, meestal is dit 25"
        TEKSTEN(398) = "Naam afzender:"
        TEKSTEN(399) = "Geef de naam van de afzender zoals deze in het e-mail bericht moet komen te staan"
        TEKSTEN(400) = "E-mail adres afzender:"
        TEKSTEN(401) = "Geef het e-mail adres van de afzender zoals deze in het e-mail bericht moet komen te staan. Wordt ook opgegeven als antwoordadres"
        TEKSTEN(402) = "Het E-mail adres van de afzender is geen correcte geformuleerd e-mail adres! Pas dit aan en probeer opnieuw."
        TEKSTEN(403) = "Verzenden per e-mail actief"
        TEKSTEN(404) = "Algemene gegevens voor het verzenden van E-mails moeten ingevuld zijn! Pas dit aan en probeer opnieuw."
        TEKSTEN(405) = "SMTP poort moet groter dan 0 zijn! Pas dit aan en probeer opnieuw."
        TEKSTEN(406) = "Wijzing per E-mail verzonden aan"
        TEKSTEN(407) = "Fout bij verzenden van Wijziging per E-mail:"
        TEKSTEN(408) = "Fout bij verzenden van Wijziging per E-mail: adres Van onjuist"
        TEKSTEN(409) = "Fout bij verzenden van Wijziging per E-mail: geen adressen ingevoerd"
        TEKSTEN(410) = "Fout bij verzenden van Wijziging per E-mail: configuratie onjuist"
        TEKSTEN(411) = "Fout bij wegschrijven e-mail in verzendendatabase: database niet te openen"
        TEKSTEN(412) = "Fout bij wegschrijven e-mail in verzendendatabase:"
        TEKSTEN(413) = "Verzonden e-Mail"
        TEKSTEN(414) = "Verzonden e-Mail"
        TEKSTEN(415) = "Overzicht verzonden e-mail"
        TEKSTEN(416) = "Informatie over verzonden e-mail"
        TEKSTEN(417) = "Datum verzonden:"
        TEKSTEN(418) = "Verzonden aan:"
        TEKSTEN(419) = "Onderwerp:"
        TEKSTEN(420) = "Bericht:"
        TEKSTEN(421) = "Verwijderen"
        TEKSTEN(422) = "Er zijn geen verzonden e-mails te tonen!"

        TEKSTEN(423) = "Database met verzonden e-mails is niet te openen!"
        TEKSTEN(424) = "Selecteer map locatie database met verzonden e-mail"
        TEKSTEN(425) = "Database verzonden e-mail:"
        TEKSTEN(426) = "Map waarin de database geplaatst moet worden met informatie over verzonden e-mail"

        TEKSTEN(427) = "Inspectieronde:"
        TEKSTEN(428) = "20"

        ' 960 to 969 repeat the licence messages of 60 to 69, with only 962 differing. The two
        ' ranges are separate entries and are translated independently.
        TEKSTEN(960) = "Licentie kon niet gevonden worden op defaultschijf (VerProt status code ="
        TEKSTEN(961) = "Dit programma is niet volledig geinstalleerd! Bel RALVORIA (0123 456789)"
        TEKSTEN(962) = "ProBIS Asbest 2014 is niet volledig geinstalleerd! Bel RALVORIA (0123 456789)"
        TEKSTEN(963) = "Dit programma is geblokkeerd. Bel RALVORIA voor verlenging (0123 456789)."
        TEKSTEN(964) = "Fout tijdens datum controle. Bel RALVORIA (0123 456789)."
        TEKSTEN(965) = "NetLimit fout! Bel RALVORIA (0123 456789): code"
        TEKSTEN(966) = "Maximum aantal gebruikers is bereikt."
        TEKSTEN(967) = "Hierna wordt dit programma geblokkeerd. Bel RALVORIA voor verlenging (0123 456789)."
        TEKSTEN(968) = "Hierna is dit programma nog"
        TEKSTEN(969) = "keer te gebruiken. Bel RALVORIA voor verlenging (0123 456789)."

        ' The gap from 970 to 1707 is left empty, so those slots stay Nothing and are never
        ' written to the file. The file may still fill them, since the reader accepts any index up
        ' to MAXTAAL.
        TEKSTEN(1708) = "Informatie licentie"
        TEKSTEN(1709) = "Gegevens licentie"
        TEKSTEN(1710) = "Serienummer:"
        TEKSTEN(1711) = "Actieve modi:"
        TEKSTEN(1712) = "OK"
        TEKSTEN(1713) = "Liftendatabase"
        TEKSTEN(1721) = "Geen modus actief"
        TEKSTEN(1722) = "Koppeling planningsysteem TORRERIX"
        TEKSTEN(1723) = "LET OP: Query verzamelen geagendeerde informatie niet correct"
        TEKSTEN(1724) = "Laad historie inspecteurs"
        TEKSTEN(1725) = "[Soort keuring] moet verplicht een waarde hebben!"
        TEKSTEN(1726) = "Opmaak codering"
        TEKSTEN(1727) = "[SOORT_KEURING]="
        TEKSTEN(1728) = "[LIFT-ID_AANVULLING]="
        TEKSTEN(1729) = "[NORM]="
        TEKSTEN(1730) = "Niet opnemen"
        ' 1731, 1733 and 1735 are single characters. They are not blank, so they are written to
        ' the file and can be overridden like any longer text.
        TEKSTEN(1731) = "+"
        TEKSTEN(1732) = "Voeg een nieuwe codering toe aan de reeks"
        TEKSTEN(1733) = "E"
        TEKSTEN(1734) = "Bewerk de geselecteerde codering"
        TEKSTEN(1735) = "-"
        TEKSTEN(1736) = "Verwijder de geselecteerde codering"
        TEKSTEN(1737) = "Toegewezen coderingen:"
        TEKSTEN(1738) = "Naam inspectieronde:"
        TEKSTEN(1739) = "Koppelen planningsitem aan inspectieronde via de volgende coderingen"
        TEKSTEN(1740) = "Er moet verplicht een bestaande inspectieronde uit de lijst gekozen worden!"
        TEKSTEN(1741) = "Weet u zeker dat u de definitie voor koppeling van inspectieronde"
        TEKSTEN(1742) = "Voeg een nieuwe koppeling definitie toe"
        TEKSTEN(1743) = "Bewerk de geselecteerde koppeling definitie"
        TEKSTEN(1744) = "Verwijder de geselecteerde koppeling definitie"
        TEKSTEN(1745) = "Koppeling inspectieronden:"
        TEKSTEN(1746) = "Query voor opvragen data:"
        TEKSTEN(1747) = "Definieer de Query die gebruikt moet worden om de planningsdata op te vragen uit de database"
        TEKSTEN(1748) = "Aantal dagen verwerken planning:"
        TEKSTEN(1749) = "Tijdstip verwerken planning:"
        TEKSTEN(1750) = "TORRERIX Planning"
        TEKSTEN(1751) = "Definieer het aantal dagen in de toekomst dat verwerkt moet worden tijdens automatische verwerking planning"
        TEKSTEN(1752) = "Definieer het tijdstip waarop de planning automatisch verwerkt moet worden"
        TEKSTEN(1753) = "Er moet verplicht tenminste één codering ingevoerd zijn"
        ' The curly-brace codes inside this text are plain characters to this sub; nothing here
        ' substitutes them, so a translation must reproduce them exactly.
        TEKSTEN(1754) = "Query niet correct! Codes '{datum begin}' en/of '{datum eind}' ontbreken, deze zijn verplicht."
        TEKSTEN(1755) = "Weet u zeker dat u deze code wilt verwijderen uit de lijst?"
        TEKSTEN(1756) = "op PPC verwijderd:"
        TEKSTEN(1757) = "Historie Verzenden: inspectie verwijderd"
        TEKSTEN(1758) = "Historie Resultaten: inspectie verwijderd"
        TEKSTEN(1759) = "Automatisch toewijzen planning TORRERIX"
        TEKSTEN(1760) = "Inlezen data"
        TEKSTEN(1761) = "Actuele planning inlezen"
        TEKSTEN(1762) = "Verwerken data"
        TEKSTEN(1763) = "Opslaan historie"
        TEKSTEN(1764) = "Automatisch toewijzen planning liften gestart"
        TEKSTEN(1765) = "Periode:"
        TEKSTEN(1766) = "tot en met"
        TEKSTEN(1767) = "Onbekende inspecteur(s) in planning:"
        TEKSTEN(1768) = "Geen inspectieronde toegewezen voor Lift_ID:"
        TEKSTEN(1769) = "Inspectieronde(s) toegewezen:"
        TEKSTEN(1770) = "Automatisch toewijzen planning liften gereed"
        TEKSTEN(1771) = "Status wijzigen"
        TEKSTEN(1772) = "Gereed voor verzending"
        TEKSTEN(1773) = "Verzonden"
        TEKSTEN(1774) = "Resultaten retour ontvangen"
        TEKSTEN(1775) = "Verwijderd door planning Liften"
        TEKSTEN(1776) = "Ontvangen nog niet verwerkt door ontvangende programma"
        TEKSTEN(1777) = "Ontvangen en verwerkt"
        TEKSTEN(1778) = "Geforceerd verwerken controleren elke:"
        TEKSTEN(1779) = "minuten"
        TEKSTEN(1780) = "Definieer om de hoeveel minuten RALVORIA Server moet controleren of flag voor het geforceerd uitvoeren van de planning is ingeschakeld"
        TEKSTEN(1781) = "Gestart automatisch verwerken planning liften. Tijdstip verwerken:"
        TEKSTEN(1782) = "uur"
        TEKSTEN(1783) = "Timer gestart controle flag geforceerd doorvoeren planning liften. Elke"
        TEKSTEN(1784) = "minuten"
        TEKSTEN(1785) = "Voortgang"
        TEKSTEN(1786) = "Tonen in voortgangslijst:"
        TEKSTEN(1787) = "Toegewezen inspecties"
        TEKSTEN(1788) = "Toon een regel in de voortgangslijst als handmatig een inspectie wordt toegewezen"
        TEKSTEN(1789) = "Verwijderde inspecties"
        TEKSTEN(1790) = "Toon een regel in de voortgangslijst als handmatig een inspectie wordt verwijderd"
        TEKSTEN(1791) = "Door planning liften toegewezen inspecties"
        TEKSTEN(1792) = "Toon een regel in de voortgangslijst voor elke inspectie die door Planning Liften wordt toegewezen"
        TEKSTEN(1793) = "Door planning liften verwijderde inspecties"
        TEKSTEN(1794) = "Toon een regel in de voortgangslijst voor elke inspectie die door Planning Liften is verwijderd"
        TEKSTEN(1795) = "Toegewezen:"
        TEKSTEN(1796) = "Verwijderd:"
        TEKSTEN(1797) = "Toegewezen:"
        TEKSTEN(1798) = "Gestopt automatisch verwerken planning liften"
        TEKSTEN(1799) = "Automatische koppeling planningmodule TORRERIX actief"
        TEKSTEN(1800) = "Gegevens automatische koppeling planningmodule TORRERIX"
        TEKSTEN(1801) = "Weet u zeker dat u het item"
        TEKSTEN(1802) = "Er zijn geen inspectieronden meer weer te geven!"
        TEKSTEN(1803) = "wilt verwijderen?"
        TEKSTEN(1804) = "Locatie exportdatabase LRS:"
        TEKSTEN(1805) = "Selecteer de locatie van de database met de geexporteerde gegevens van LRS Manager. Wordt gebruikt voor bepalen historische waarden."
        TEKSTEN(1806) = "Selecteer Exportdatabase LRS Manager"
        TEKSTEN(1807) = "Leesfout exportbestand LRS Manager voor toewijzen historische waarden. Geen toewijzing historische waarden."
        TEKSTEN(1808) = "Voorwaarden meesturen historische waarden als onderdeel inspectieronde"
        TEKSTEN(1809) = "NIET meesturen inspectietype:"
        TEKSTEN(1810) = "Definieer de inspectieronden waarvoor GEEN historische waarden bestand meegestuurd mogen worden naar Pocket LRS als onderdeel van de inspectieronde"
        TEKSTEN(1811) = "NIET gebruiken data inspectietype:"
        TEKSTEN(1812) = "Definieer de inspectieronden waarvan de data uit de Exportdatabase van LRS Manager NIET als historische waarden opgenomen mogen worden in de historische waarden bestanden"
        TEKSTEN(1813) = "Selecteer Inspectieronde om toe te voegen"
        TEKSTEN(1814) = "Selecteren"
        TEKSTEN(1815) = "toegewezen via opdrachtbon"
        TEKSTEN(1816) = "Weet u zeker dat u alleen de inspectierondedefinitie wilt overzetten?"
        TEKSTEN(1817) = "Opdrachtbon niet te verwerken voor ID"
        TEKSTEN(1818) = "Hist. waarden"
        TEKSTEN(1819) = "Extra opnemen voor hist. waarde:"
        TEKSTEN(1820) = "Ingevoerde actie's"
        TEKSTEN(1821) = "Neem voor de historische waarde ook de eerder ingevoerde actie's op"
        TEKSTEN(1822) = "Ingevoerde opmerkingen"
        TEKSTEN(1823) = "Neem voor de historische waarde ook de eerder ingevoerde opmerkingen op"
        TEKSTEN(1824) = "Actie:"
        TEKSTEN(1825) = "Opmerking:"
        TEKSTEN(1826) = "Definitie inspectieronde ontbreekt voor:"
        TEKSTEN(1827) = "Bij fouten: e-mail verzenden aan:"
        TEKSTEN(1828) = "Als er fouten zijn tijdens het automatisch toewijzen van inspectieronden volgens de planning, verstuur dan een e-mail met melding naar deze adressen. Meerdere adressen scheiden met ;"
        TEKSTEN(1829) = "Fout bij verzenden van foutenrapport per E-mail"
        TEKSTEN(1830) = "Tijdens het automatisch verwerken van de planning op"
        TEKSTEN(1831) = "zijn fouten opgetreden. Wel correct verwerkte en toegewezen inspecties:"
        TEKSTEN(1832) = "Zie onderstaand overzicht voor opgetreden problemen."
        TEKSTEN(1833) = "Algemene fouten"
        TEKSTEN(1834) = "LET OP: doordat de inspecteurs niet goed gedefinieerd zijn (zie boven), kan deze lijst incompleet zijn."
        TEKSTEN(1835) = "Fouten tijdens automatische verwerking planning"
        TEKSTEN(1836) = "Geef ordernummer"
        TEKSTEN(1837) = "Geef het ordernummer voor object:"
        TEKSTEN(1838) = "Vragen om Ordernummer bij handmatig toewijzen inspecties"
        TEKSTEN(1839) = "Bij het handmatig toewijzen van inspecties aan inspecteurs wordt wel of niet om het Ordernummer van de opdracht gevraagd"
        TEKSTEN(1840) = "Combinatie van ObjectID"
        TEKSTEN(1841) = "en Ordernummer"
        TEKSTEN(1842) = "kan niet gevonden worden in de tabel met orders en is dus mogelijk onjuist![CRLF][CRLF]Wilt u het ingevoerde Ordernummer handhaven?"
        TEKSTEN(1843) = "Combinatie onjuist"
        TEKSTEN(1844) = "onbekend"
        TEKSTEN(1845) = "Laatste communicatie:"
        TEKSTEN(1846) = "Gegevens inspecteur"
        TEKSTEN(1847) = "Overzicht versies en communicatie"
        TEKSTEN(1848) = "Overzicht versies en communicatie"
        TEKSTEN(1849) = "Naam"
        TEKSTEN(1850) = "Versie"
        TEKSTEN(1851) = "Laatste communicatie"
        TEKSTEN(1852) = "Datum:"
        TEKSTEN(1853) = "Algemeen"
        TEKSTEN(1854) = "Data uitwisseling"
        TEKSTEN(1855) = "Databases"
        TEKSTEN(1856) = "Database Machine informatie:"
        TEKSTEN(1857) = "Optioneel! Geef de database aan waarin de tabellen met informatie van de machines en barcodes van de machines aanwezig zijn"
        TEKSTEN(1858) = "Communicatie niet correct verlopen!"
        TEKSTEN(1859) = "Correcte ontvangst bevestigd"
        TEKSTEN(1860) = "De map voor het verwerken van de tussenbestanden is niet gedefinieerd! Verwerken van geplaatste tussenbestanden zal niet plaatsvinden.[CRLF][CRLF]Start RALVORIA Server op en pas de configuratie aan. Herstart het programma om het uitluisteren van de map actief te laten zijn.[CRLF][CRLF]Betreft map met tussenbestanden voor:"
        TEKSTEN(1861) = "Opdrachtbonnen"
        TEKSTEN(1862) = "Voortganginformatie"
        TEKSTEN(1863) = "Wijziging van statussen"
        TEKSTEN(1864) = "Start RALVORIA Server Communicatie Modus"
        TEKSTEN(1865) = "Selecteer map voor plaatsen tussenbestanden voor:"
        TEKSTEN(1866) = "Locatie mappen tussenbestand -CM Communicatie Modus"
        TEKSTEN(1867) = "Selecteer de map waar de tussenbestanden geplaatst moeten worden door RALVORIA Server in -CM (Communicatie Modus). Betreft tussenbestanden voor:"
        TEKSTEN(1868) = "Tussenbestanden Status:"
        TEKSTEN(1869) = "Tussenbestanden Voortgang:"
        TEKSTEN(1870) = "Tussenbestanden Opdrachtbon:"
        TEKSTEN(1871) = "Ingevoerde map bestaat niet of is niet correct! Betreft de map voor het plaatsen van Tussenbestanden voor:"
        TEKSTEN(1872) = "Wijzigings- en Opmerkingenbestanden"
        TEKSTEN(1873) = "Tussenbestanden Wijzigingen:"
        TEKSTEN(1874) = "Flexibele FTP-poorten:"
        TEKSTEN(1875) = "Definieer de poorten die flexibele gebruikt kunnen worden voor FTP communicatie"
        TEKSTEN(1876) = "Indien gebruik wordt gemaakt van het type database SQL Server, moeten zowel de servernaam als de database verplicht ingevuld zijn! Pas dit aan en probeer opnieuw."
        TEKSTEN(1877) = "Type export:"
        TEKSTEN(1878) = "Locatie database:"
        TEKSTEN(1879) = "Server name:"
        TEKSTEN(1880) = "Geef de SQL Database Server name of Data Source die gebruikt moet worden, bijvoorbeeld 'SQLSRV001'"
        TEKSTEN(1881) = "Database:"
        TEKSTEN(1882) = "Geef de database uit de SQL Server die gebruikt moet worden, bijvoorbeeld 'Email'"
        ' The doubled ampersand is stored and written as it stands. Windows Forms controls that
        ' use mnemonics display && as a single ampersand, so a translation has to double any
        ' literal ampersand the same way.
        TEKSTEN(1883) = "Exportdatabase LRS Manager/R&&R Module met historische waarden"
        TEKSTEN(1884) = "Planningmodus"
        TEKSTEN(1885) = "Standaardmodus"
        TEKSTEN(1886) = "Periodiek de beschikbaarheid van internet controleren"
        TEKSTEN(1887) = "Methode van inloggen:"
        TEKSTEN(1888) = "Gebruik de inloggegevens voor Windows"
        TEKSTEN(1889) = "Voer login naam en password in die gebruikt moeten worden bij het inloggen"
        TEKSTEN(1890) = "Login:"
        TEKSTEN(1891) = "Password:"
        TEKSTEN(1892) = "Windows Authentication"
        TEKSTEN(1893) = "SQL Server Authentication"
        TEKSTEN(1894) = "Indien op de SQL Server ingelogged moet worden via SQL Server Authentication, dan moeten zowel de login naam als het password ingevoerd zijn! Pas dit aan en probeer opnieuw."
        TEKSTEN(1895) = "RALVORIA Server Communication modus is possibly not running!"
        TEKSTEN(1896) = "RALVORIA Server Communication modus is running. Version:"
        TEKSTEN(1897) = "Periodiek controleren of RALVORIA Server communication modus nog werkt"
        TEKSTEN(1898) = "Start RALVORIA Server Service voor communicatie"
        TEKSTEN(1899) = "Afsluiten RALVORIA Server Service voor communicatie"
        TEKSTEN(1900) = "Timer NORRATEC planning herstart!"
        TEKSTEN(1901) = "Wachtwoord:"
        TEKSTEN(1902) = "Alleen inspectiedefinities versturen"
        TEKSTEN(1903) = "Koppeling Credo equipment databestanden"
        TEKSTEN(1904) = "Laad Credo Equipment databestanden"
        TEKSTEN(1905) = "Credo Equipment Databestanden"
        TEKSTEN(1906) = "Geen extra informatie beschikbaar"
        TEKSTEN(1907) = "Locatie map Credo Equipment Databestanden en HotspotEditor"
        TEKSTEN(1908) = "Locatie CRE bestanden:"
        TEKSTEN(1909) = "Geef de locatie aan waar de Credo Equipment Databestanden (CRE) zijn te vinden"
        TEKSTEN(1910) = "Credo"
        TEKSTEN(1911) = "Selecteer map voor Credo Equipment Databestanden"
        TEKSTEN(1912) = "Ingevoerde map voor Credo Equipment Databestanden (CRE) bestaat niet of is niet correct! Pas dit aan en probeer opnieuw."
        TEKSTEN(1913) = "Geen Credo Equipment Databestand geselecteerd"
        TEKSTEN(1914) = "Het geselecteerde inspectiedefinitiebestand is niet gedefinieerd als een Adhoc Afwijkingen Inspectie! Dit is verplicht om het toe te kunnen wijzen voor inspectie van een Credo Equipment Databestand.[CRLF][CRLF]Pas de inspectiedefinitie aan of selecteer een andere inspectie."
        TEKSTEN(1915) = "Opmaak aanvulling inspectie informatie"
        TEKSTEN(1916) = "Aanvullende informatie Credo Equipment toevoegen aan informatiescherm volgnummer:"
        TEKSTEN(1917) = "Voorbewerken"
        TEKSTEN(1918) = "Wijs grafische ondergronden toe en teken alvast locaties van afwijkingen, hotspots en NDO in"
        TEKSTEN(1919) = "1 of meer van de geselecteerde Credo Equipment Databestanden zijn nog niet voorbewerkt. Wil u toch doorgaan met toewijzen?[CRLF][CRLF]Betreft:"
        TEKSTEN(1920) = "Selecteer map en locatie van de Hotspot Editor"
        TEKSTEN(1921) = "Selecteer map van de configuratiebestanden van de Hotspot Editor"
        TEKSTEN(1922) = "Uitwisseling grafische ondergronden naar PPC"
        TEKSTEN(1923) = "Max. formaat afbeeldingen:"
        TEKSTEN(1924) = "kB"
        TEKSTEN(1925) = "Geef het maximale formaat voor de grafische ondergronden op het moment dat ze overgezet worden naar de PPC"
        TEKSTEN(1926) = "Locatie HotspotEditor.exe:"
        TEKSTEN(1927) = "Geef de locatie waar de Hotspot Editor opgestart kan worden"
        TEKSTEN(1928) = "Config. map HotspotEditor:"
        TEKSTEN(1929) = "Geef de locatie van de configuratiebestanden van de Hotspot Editor"
        TEKSTEN(1930) = "Grafische ondergronden voor Credo Equipment Databestand"
        TEKSTEN(1931) = "Betreft Credo Equipment:"
        TEKSTEN(1932) = "Overzicht gekoppelde grafische ondergronden"
        TEKSTEN(1933) = "Sluiten"
        TEKSTEN(1934) = "Credo Equipment Databestand:"
        TEKSTEN(1935) = "Grafische ondergronden:"
        ' Three lines separated by [CRLF] become a single entry with two line breaks after
        ' reading. The rewrite path turns those breaks back into markers so the entry still fits
        ' on one file line.
        TEKSTEN(1936) = "Rood = achtergrondbestand niet meer beschikbaar[CRLF]Blauw = Nog geen afwijkingen, NDO of Hotspots ingetekend[CRLF]Zwart = gereed, beschikbaar en voorbewerkt"
        TEKSTEN(1937) = "Toevoegen"
        TEKSTEN(1938) = "Voeg een nieuwe achtergrond toe aan deze Credo Equipment"
        TEKSTEN(1939) = "Verwijderen"
        TEKSTEN(1940) = "Verwijder de achtergrond van deze Credo Equipment"
        TEKSTEN(1941) = "Intekenen/ bewerken"
        TEKSTEN(1942) = "Start het intekenen of bewerken van afwijkingen, hotspots of NDO op de geselecteerde grafische achtergrond"
        TEKSTEN(1943) = "Verwijder eerder ingetekende"
        TEKSTEN(1944) = "Verwijder alle eerder ingetekende afwijkingen, hotspots en NDO van deze achtergrond. LET OP: data gaat verloren!"
        TEKSTEN(1945) = "Selecteer de grafische achtergrond die opgenomen moet worden voor dit Credo Equipment"
        TEKSTEN(1946) = "Grafische bestanden"
        TEKSTEN(1947) = "Tekening is al toegewezen aan Credo Equipment! Nogmaals toevoegen is niet mogelijk."
        TEKSTEN(1948) = "Er is een algemeen bestand met definities met afwijkingen, hotspots en NDO beschikbaar bij deze tekening. Wilt u deze mee toewijzen?"
        TEKSTEN(1949) = "Er is een bestand met definities met afwijkingen, hotspots en NDO beschikbaar bij deze tekening afkomstig van een ander project. Wilt u deze mee toewijzen?[CRLF][CRLF]Betreft van project:"
        TEKSTEN(1950) = "Algemene hotspot bestand"
        TEKSTEN(1951) = "Selecteer bestand"
        TEKSTEN(1952) = "Er zijn meedere bestanden met definities van afwijkingen, hotspots en NDO beschikbaar bij deze tekening, afkomstig van andere projecten. Indien u er direct één wilt toewijzen kunt u deze in de lijst selecteren."
        TEKSTEN(1953) = "Weet u zeker dat u het achtergrondbestand wilt verwijderen van dit Credo Equipment?"
        TEKSTEN(1954) = "Weet u zeker dat u de eerder ingetekende hotspots voor deze ondergrond en dit project verloren wilt laten gaan? Alle gegevens gaan daarbij verloren! Betreft:"
        TEKSTEN(1955) = "Weet u zeker dat u de poort"
        TEKSTEN(1956) = "Weet u zeker dat u deze 'Verzonden e-mail' uit het overzicht wilt verwijderen?"
        TEKSTEN(1957) = "Algemeen"
        TEKSTEN(1958) = "Meetpunt:"
        TEKSTEN(1959) = "Resultaten afwijkingen meesturen alle eerder uitgevoerde inspecties?"
        TEKSTEN(1960) = "Stuur resultaten afwijkingen mee van alle eerder uitgevoerde inspecties"
        TEKSTEN(1961) = "Indien aangevinkt worden de resultaten van afwijkingen meegestuurd met uit te voeren inspecties, van alle eerder uitgevoerde inspecties"
        TEKSTEN(1962) = "Beoordeling afwijking baseren op:"
        TEKSTEN(1963) = "Resultaten getoetst aan afwijkingscriteria"
        TEKSTEN(1964) = "Beoordeel als afwijking indien de resultaten getoetst aan de afwijkingscriteria (b.v. tolerantiegrenzen) geldig zijn"
        TEKSTEN(1965) = "Actie ingevoerd"
        TEKSTEN(1966) = "Beoordeel als afwijking als er een actie voor een resultaat is ingevoerd"
        TEKSTEN(1967) = "Opmerking ingevoerd"
        TEKSTEN(1968) = "Beoordeel als afwijking als er een opmerking voor een resultaat is ingevoerd"
        TEKSTEN(1969) = "Indien de resultaten van afwijkingen meegestuurd moeten worden van alle eerder uitgevoerde inspecties, moet tenminste 1 van de opties geselecteerd worden waarop het vaststellen van de afwijkingen gebaseerd moet worden"
        TEKSTEN(1970) = "Programma mag slechts 1 keer gestart worden"
        TEKSTEN(1971) = "RALVORIA Server mag maar 1 keer gestart worden, toegang bij het starten van een tweede instantie wordt geweigerd"
        TEKSTEN(1972) = "Er is al een andere versie van RALVORIA Server actief! Het is niet toegestaan nog een versie te starten.[CRLF][CRLF]Deze sessie wordt afgesloten."
        TEKSTEN(1973) = "Afwijkingen meenemen van:"
        TEKSTEN(1974) = "Alle voorgaande uitgevoerde inspecties"
        TEKSTEN(1975) = "Neem afwijkingen mee van alle eerdere uitgevoerde inspectierondes voor een object"
        TEKSTEN(1976) = "Alleen de laatst uitgevoerde inspectieronde"
        TEKSTEN(1977) = "Neem alleen afwijkingen mee van de laatst uitgevoerde inspectieronde voor een object"
        TEKSTEN(1978) = "Datum aangemaakt:"
        TEKSTEN(1979) = "Toon aanvullende gegevens van de inspectieronde"
        TEKSTEN(1980) = "Uit database:"
        TEKSTEN(1981) = "Betreft Adhoc Deviation Inspection (ADI)"
        TEKSTEN(1982) = "Betreft Hijs & Hef inspectie"
        TEKSTEN(1983) = "CRE aanmaken"
        TEKSTEN(1984) = "Start Credo2CRE conversietool op en maak hiermee nieuwe CRE bestanden aan"
        TEKSTEN(1985) = "Geen database kopie aanmaken"
        TEKSTEN(1986) = "Indien deze optie wordt ingeschakeld, wordt bij het openen of het verversen van het objectenoverzicht GEEN kopie gemaakt van de originele objectendatabase. Dit moet dan gedaan worden door een andere tool zoals RALVORIA Managed Copy"
        TEKSTEN(1987) = "Er zijn al meerdere bestanden met definities van afwijkingen, hotspots en NDO beschikbaar bij tekening"
        TEKSTEN(1988) = "Indien u direct één van deze definities wilt toewijzen kunt u deze in de lijst selecteren."
        TEKSTEN(1989) = "Stel in als 'Voorbehandeld' (zwart)"
        TEKSTEN(1990) = "Stel in als 'Nog niet voorbehandeld' (blauw)"
        TEKSTEN(1991) = "Aanmaken van Clipboard data"
        TEKSTEN(1992) = "Voeg een nieuwe achtergrond toe aan deze Credo Equipment waarbij hiervoor eerst een grafisch bestand wordt aangemaakt met grafische gegevens van het Clipboard"
        TEKSTEN(1993) = "Er is momenteel geen grafische informatie beschikbaar op het Clipboard waarmee een grafisch bestand aangemaakt kan worden![CRLF][CRLF]Zorg dat deze informatie wordt geselecteerd en gekopieerd en probeer opnieuw"
        TEKSTEN(1994) = "Geen grafische data beschikbaar"
        TEKSTEN(1995) = "Selecteer de naam en de locatie van het nieuw aan te maken grafisch bestand"
        TEKSTEN(1996) = "Bestand bestaat al! Als u doorgaat met het aanmaken van het grafische bestand op basis van de dat op het Clipboard, dan gaat het bestaande grafische bestand verloren.[CRLF][CRLF]Wilt u doorgaan en het bestaande grafische bestand verloren laten gaan?"
        TEKSTEN(1997) = "Grafisch bestand vervangen?"
        TEKSTEN(1998) = "Originele bestand kan niet vervangen worden omdat het niet toegankelijk is! Het kan bijvoorbeeld door een ander proces in gebruik zijn of als 'alleen lezen' ingesteld zijn. Pas dit aan en probee opnieuw"
        TEKSTEN(1999) = "Vervangen niet gelukt"
        TEKSTEN(2000) = "Update"
        TEKSTEN(2001) = "ontvangen"
        TEKSTEN(2002) = "Update configuratiebestanden ontvangen"
        TEKSTEN(2003) = "Updates veldsoftware"
        TEKSTEN(2004) = "Gereedzetten updates voor veldapplicatie"
        TEKSTEN(2005) = "Gewenste updates instellen voor"
        TEKSTEN(2006) = "Bron voor updates:"
        TEKSTEN(2007) = "Indien u deze optie selecteert worden de beschikbare updates getoond die via de RALVORIA Update Service beschikbaar zijn"
        TEKSTEN(2008) = "Indien u deze optie selecteert worden de beschikbare updates van uw locale bron folder getoond"
        TEKSTEN(2009) = "Beschikbare updates:"
        TEKSTEN(2010) = "Selecteer de update die u gereed wilt zetten voor de inspecteurs"
        TEKSTEN(2011) = "Extra bestanden configuratie:"
        TEKSTEN(2012) = "Voeg eventuele configuratiebestanden toe die u mee wilt sturen met de update"
        TEKSTEN(2013) = "Extra bestanden \Program folder:"
        TEKSTEN(2014) = "Voeg eventuele bestanden voor de programma folder toe die u mee wilt sturen met de update"
        TEKSTEN(2015) = "Updates gereedzetten voor:"
        TEKSTEN(2016) = "Selecteer de inspecteurs waar de update voor klaargezet moet worden"
        TEKSTEN(2017) = "Internet (RALVORIA Update  service)"
        TEKSTEN(2018) = "Locale bron"
        TEKSTEN(2019) = "Selecteer bestand(en) voor \Config folder"
        TEKSTEN(2020) = "Alle bestandsformaten"
        TEKSTEN(2021) = "Selecteer bestand(en) voor \Program folder"
        TEKSTEN(2022) = "Wilt u de geselecteerde items verwijderen uit de lijst?"
        TEKSTEN(2023) = "Sluiten"
        TEKSTEN(2024) = "Scherm sluiten"
        TEKSTEN(2025) = "Gereed zetten!"
        TEKSTEN(2026) = "Zet de updates gereed voor de geselecteerde inspecteur(s)"
        TEKSTEN(2027) = "Folder voor locale bron voor updates is niet geconfigureerd! Pas dit aan en probeer opnieuw"
        TEKSTEN(2028) = "Folder voor locale bron"
        TEKSTEN(2029) = "voor updates is niet beschikbaar! Pas dit aan en probeer opnieuw"
        TEKSTEN(2030) = "Sub folders voor update kunnen niet worden aangemaakt in de locale bron folder. Pas dit aan en probeer opnieuw. Melding:"
        TEKSTEN(2031) = "Er staan geen updates beschikbaar"
        TEKSTEN(2032) = "Weet u zeker dat u dit scherm wilt sluiten?"
        TEKSTEN(2033) = "Tijdelijke folder voor het verwerken van updates kan niet aangemaakt worden! Klaarzetten updates niet mogelijk. Betreft:"
        TEKSTEN(2034) = "Updates zijn gereedgezet voor verwerking door de applicaties van de medewerkers tijdens de volgende communicatiesessie!"
        TEKSTEN(2035) = "Verspreiden updates veld applicaties"
        TEKSTEN(2036) = "Verspreiden updates voor veld applicaties"
        TEKSTEN(2037) = "Locale bron voor updates:"
        TEKSTEN(2038) = "Selecteer map voor locale bron van updates voor veldapplicaties"
        TEKSTEN(2039) = "Locale bron (pad) voor de updates van de veld applicaties"
        TEKSTEN(2040) = "Ingevoerde map bestaat niet of is niet correct! Betreft de map voor de locale bron van updates van de veldapplicaties"
        TEKSTEN(2041) = "Updaten via de RALVORIA Update Service is niet mogelijk![CRLF]Er is geen toegang mogelijk tot de service, mogelijk doordat u onvoldoende rechten hebt om te communiceren. Neem contact op met uw systeembeheerder."
        TEKSTEN(2042) = "Voortgang download bestanden"
        TEKSTEN(2043) = "Selecteer modus voor updates"
        TEKSTEN(2044) = "Selecteer de modus waarvoor de updates klaargezet moeten gaan worden in de onderstaande keuzelijst"
        TEKSTEN(2045) = "Geen controle op beschikbaarheid internet uitvoeren"
        TEKSTEN(2046) = "Als deze optie aangevinkt is, dan wordt voor het klaarzetten van updates voor de veldapplicaties geen controle van de web Update Service van RALVORIA uitgevoerd"
        TEKSTEN(2047) = "Ontvangen, nieuwe asbest Inventarisatieresultaten opslaan in projecteigen subfolder"
        TEKSTEN(2048) = "Als deze optie is aangevinkt, dan worden nieuwe inventarisatieresultaten opgeslagen in een folder specifiek voor het betreffende project onder de hierboven geconfigureerde folder"
        TEKSTEN(2049) = "Fotobestand niet correct over te halen! Betreft foto van:"
        TEKSTEN(2050) = "Bestand van Deskresearchitem niet correct over te halen! Betreft Deskresearchitem:"
        TEKSTEN(2051) = "Bestand van Notitie niet correct over te halen! Betreft Notitie:"
        TEKSTEN(2052) = "Fotobestand van monster niet correct over te halen! Betreft foto van:"
        ' 2053 and 2054 are not assigned here, so those slots stay Nothing unless the file
        ' supplies them.
        TEKSTEN(2055) = "Fotobestand van uitsluiting/beperking niet correct over te halen! Betreft foto van:"
        TEKSTEN(2056) = "Opvragen projecten APEX"
        TEKSTEN(2057) = "Opvragen projecten voor APEX"
        TEKSTEN(2058) = "Corrupt bestand ontvangen! Betreft:"
        TEKSTEN(2059) = "Ontvangen van exporten APEX formaat"
        TEKSTEN(2060) = "Ontvangen exporten in APEX formaat"
        TEKSTEN(2061) = "De map voor het plaatsen van de APEX exporten"
        TEKSTEN(2062) = "APEX exporten:"
        TEKSTEN(2063) = "Map waarin ontvangen data van ProBIS Asbest geplaatst moet worden"
        TEKSTEN(2064) = "Selecteer map waar ontvangen data van APEX exporten geplaatst moet worden"
        TEKSTEN(2065) = "Er staat een project gereed voor verwerking in"
        TEKSTEN(2066) = "Asbest Rapportage"
        TEKSTEN(2067) = "U kunt deze opdrachten ophalen door de communicatie uit te voeren vanuit ProBIS Asbest Rapportage."
        TEKSTEN(2068) = "Project"
        TEKSTEN(2069) = "staat gereed voor"
        TEKSTEN(2070) = "ProBIS Asbest Rapportage"
        TEKSTEN(2071) = "Asbest Werkvoorbereiding"
        TEKSTEN(2072) = "U kunt deze opdrachten ophalen door de communicatie uit te voeren vanuit ProBIS Asbest Werkvoorbereiding."
        TEKSTEN(2073) = "ProBIS Asbest Werkvoorbereiding"
        TEKSTEN(2074) = "Selecteer map waar ontvangen data voor ProBIS Asbest Eindcontrole geplaatst moet worden"
        TEKSTEN(2075) = "De map voor het wegschrijven van de resultaten voor ProBIS Asbest Eindcontrole"
        TEKSTEN(2076) = "ProBIS Asbest Eindcontrole"
        TEKSTEN(2077) = "ProBIS Asbest/ProBIS Asbest Eindcontrole"
        TEKSTEN(2078) = "ProBIS Asbest Eindcontrole"
        TEKSTEN(2079) = "aangemelde controleur"
        TEKSTEN(2080) = "Grafisch bestand voor tekening project niet correct over te halen! Betreft tekening:"

        ' 3024 to 3027 are the highest defaults. Indices 3028 to 3200 can hold file entries or new
        ' defaults without changing MAXTAAL.
        TEKSTEN(3024) = "Licentiebestand aanvragen"
        TEKSTEN(3025) = "Vraag een nieuwe licentie voor uw systeem aan om de benodigde wijzigingen beschikbaar te krijgen.[CRLF]Neem contact op met de RALVORIA Helpdesk en geef de volgende code door:"
        TEKSTEN(3026) = "Licentie kon niet gevonden worden (Status code ="
        TEKSTEN(3027) = "Code is naar Clipboard gekopieerd"

        ' dDatumAanmaak receives the translation file's creation time and dDatumTaalUitleesBestand
        ' the program file's. Together they decide below whether the file is regenerated.
        Dim dDatumAanmaak As System.DateTime
        Dim dDatumTaalUitleesBestand As System.DateTime

        ' Only a missing file triggers this first write. The block sits outside any Try, so a
        ' failure here, such as a configuration directory that does not exist, propagates to the
        ' caller instead of setting IERR.
        If System.IO.File.Exists(gsDirConfig & "VelroVan_translation.dat") = False Then
            'Schrijf de standaard taalbestand 
            Dim aFile As New IO.FileStream(gsDirConfig & "VelroVan_translation.dat", IO.FileMode.Create)
            ' Encoding.Default matches the reader below, so characters outside ASCII come back as
            ' they were written.
            Dim hstr As New IO.StreamWriter(aFile, System.Text.Encoding.Default)
            ' UBound of the array from the ReDim above is 3200, so the loop visits every slot
            ' except 0.
            N = UBound(TEKSTEN)
            For I = 1 To N
                ' Slots that are Nothing or contain only whitespace are skipped, so the file lists
                ' only indices that have a default. The file does not need every index: a missing
                ' line leaves the default in place.
                If Trim(TEKSTEN(I)) <> "" Then
                    'TEKSTEN veld opgebouwd, dus meest mogelijk informatie
                    THULP = I.ToString
                    ' Left-pads the index to four digits so every key has the same width. For
                    ' example, 75 becomes 0075 and 1708 stays 1708. CInt in the reader parses 0075
                    ' back to 75.
                    While Len(THULP) < 4
                        THULP = "0" & THULP
                    End While
                    ' Texts are written with their [CRLF] markers intact because the defaults have
                    ' not been converted yet. Unlike the rewrite path, no vbCrLf replacement is
                    ' needed here.
                    hstr.WriteLine(THULP & "=" & TEKSTEN(I))
                End If
            Next
            ' Closing the StreamWriter flushes it and also closes the FileStream it wraps. This
            ' releases the file before the read below opens it again.
            hstr.Close()
        End If

        ' A failure to open or read the file lands in the outer Catch and ends the application. A
        ' malformed individual line is caught by the inner Try and only that line is skipped.
        Try
            ' FileMode.Open requires the file to exist; it was created above when absent.
            Dim aFile As New IO.FileStream(gsDirConfig & "VelroVan_translation.dat", IO.FileMode.Open)
            Dim hstr As New IO.StreamReader(aFile, System.Text.Encoding.Default)
            ' Peek returns -1 at the end of the stream, so the loop reads each line once, in file
            ' order. When an index occurs twice, the later line wins.
            While hstr.Peek > -1
                ' Because of the trim, a text cannot begin or end with spaces through the file,
                ' while indentation before the key is tolerated.
                THULP = Trim(hstr.ReadLine) 'Weghalen leesspaties
                ' Blank lines and lines starting with an apostrophe are ignored, so the file can
                ' hold comment lines. VB's And evaluates both sides, which is harmless here
                ' because Left on an empty string returns an empty string.
                If THULP <> "" And Left(THULP, 1) <> "'" Then
                    Try
                        K = InStr(THULP, "=")
                        I = CInt(Left(THULP, K - 1))
                        ' Mid from K + 1 keeps everything after the first equals sign, including
                        ' further equals signs. A line such as 0005= yields an empty text, which
                        ' blanks the default in memory. The rewrite loop then skips that blank
                        ' slot, so after a regeneration the default comes back.
                        THULP = Mid(THULP, K + 1)
                        Do
                            ' Replaces each [CRLF] marker with a real line break, searching again
                            ' from the start on every pass. For a[CRLF]b, K is 2, Left keeps a,
                            ' and Mid from K + 6 = 8 keeps b, which gives a, CR LF, b.
                            K = InStr(THULP, "[CRLF]")
                            If K = 0 Then Exit Do
                            THULP = Left(THULP, K - 1) & vbCrLf & Mid(THULP, K + 6)
                        Loop

                        ' Keys above MAXTAAL are dropped silently. A negative key passes this test
                        ' but throws on the array access, and the inner Catch skips it. Key 0 is
                        ' stored in slot 0, which the write loops never output.
                        If I <= MAXTAAL Then TEKSTEN(I) = THULP
                    Catch ex As Exception
                    End Try
                End If
            End While
            hstr.Close()
        Catch ex As Exception
            ' When gbStartFromService is set, the message goes to the log through ToLog instead of
            ' a dialog. Otherwise a dialog appears only when gbShow is set, so with both flags off
            ' the failure is reported only through IERR.
            If gbStartFromService Then
                Call ToLog(TEKST(141) & " (" & ex.Message & ").")
            Else
                If gbShow Then MessageBox.Show(TEKST(141) & " (" & ex.Message & ").", gsSoftwareNaam, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            ' IERR is set before EndApp, so the value is already in place if control comes back to
            ' the caller. Exit Sub then skips the date comparison and the rewrite, which would
            ' otherwise run on a table that may be only partly overlaid.
            IERR = 1
            Call EndApp()
            Exit Sub
        End Try

        ' Creation time is compared rather than last-write time, so edits to the file's contents
        ' do not by themselves move this value.
        dDatumAanmaak = System.IO.File.GetCreationTime(gsDirConfig & "VelroVan_translation.dat") ' Return the creation date and time of taal file
        ' The program file's creation time is the only trigger for regeneration; neither its
        ' contents nor a version number are consulted.
        dDatumTaalUitleesBestand = System.IO.File.GetCreationTime(gsDirProgram & "VelroVan.EXE") ' Return the creation date and time of the program file

        ' Errors from here on are swallowed by the empty Catch: TEKSTEN stays as merged in memory
        ' and IERR is not touched. If the delete succeeds but creating or writing the new file
        ' fails, the next start finds no file and rebuilds it from defaults, losing the edited
        ' entries.
        Try
            ' The program file must be strictly later, so equal timestamps keep the file. The
            ' table in memory already holds the file's entries on top of the defaults, so the
            ' rewritten file keeps every edited text and gains any default index the old file
            ' lacked. Lines the reader skipped, such as comments, malformed lines and keys above
            ' MAXTAAL, are not carried over.
            If dDatumTaalUitleesBestand > dDatumAanmaak Then
                'Verwijder altijd en opnieuw aanmaken
                System.IO.File.Delete(gsDirConfig & "VelroVan_translation.dat")
                'Schrijf de standaard taalbestand 
                Dim aFile As New IO.FileStream(gsDirConfig & "VelroVan_translation.dat", IO.FileMode.Create)
                ' The delete just before this line makes FileMode.Create start from an empty file.
                ' The new file normally gets a current creation time, so on the next start it is
                ' newer than the program file and is only read.
                Dim hstr As New IO.StreamWriter(aFile, System.Text.Encoding.Default)
                ' N is again 3200. Entries come out in ascending index order, whatever order the
                ' old file used.
                N = UBound(TEKSTEN)
                For I = 1 To N
                    If Trim(TEKSTEN(I)) <> "" Then
                        'TEKSTEN veld opgebouwd, dus meest mogelijk informatie
                        THULP = I.ToString
                        While Len(THULP) < 4
                            THULP = "0" & THULP
                        End While
                        ' Key and text are joined first, so the replacement loop below works on
                        ' the whole line. The four-digit key and the equals sign contain no line
                        ' break, so only the text is changed.
                        THULP = THULP & "=" & TEKSTEN(I)
                        'Replace van alle vbCrLf
                        Do
                            K = InStr(THULP, vbCrLf)
                            If K = 0 Then Exit Do
                            THULP = Left(THULP, K - 1) & "[CRLF]" & Mid(THULP, K + 2)
                        Loop
                        ' WriteLine appends the line terminator, so each entry occupies exactly
                        ' one line of the new file.
                        hstr.WriteLine(THULP)
                    End If
                Next
                ' Closing the writer flushes the entries and releases the file.
                hstr.Close()
            End If
        Catch ex As Exception
        End Try
    End Sub

#End Region

End Module
