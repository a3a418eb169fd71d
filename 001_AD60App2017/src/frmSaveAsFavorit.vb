' Stores the current measurement setup as a favourite in an XML file next to the executable. The
' Save button runs SaveSettings2. If the file does not exist, SaveSettings2 creates it with a
' Favoriten root and a first Fav entry. Otherwise it loads the file and appends one more Fav under
' the document element. The values come from clsDat and from the step-3 controls of frmN, so the
' caller must assign both before Save is clicked. Save_Favorit and SaveSettings write other Fav
' layouts into the same file path.
Imports System.IO
Imports System.Xml

Public Class frmSaveAsFavorit

    ''' <summary>
    ''' Source of almost every value written. Every save routine dereferences it, so it must be set
    ''' before saving or a NullReferenceException follows.
    ''' </summary>
    Public clsDat As ClassData

    Dim Dateiname As String = "myAD60Fav.xml"
    ''' <summary>
    ''' Built once when the form is created. All three save routines use this one path, so they read
    ''' and extend the same file whichever layout created it.
    ''' </summary>
    Dim FilePfad As String = Application.StartupPath & "\" & Dateiname

    ''' <summary>
    ''' SaveSettings2 reads the radio buttons, checkbox and ramp value of frmN.ucS3 and asks it to
    ''' save its grid, so this must point to a live form.
    ''' </summary>
    Public frmN As frmNew

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Closes without touching the file.
        Me.Close()
    End Sub

    'Hinweis CStr() auf TextBoxen anwenden "CStr(txtBox.Text)", sonst gibt es Probleme mit Benutzerdefinierten Zahlenformaten!!
    Private Sub Save_Favorit()
        ' Every exception is swallowed here, including file access and XML errors. Me.Close is
        ' then skipped, so the form stays open with no message.
        Try
            If File.Exists(FilePfad) Then
                'New Fav Element
                Dim ElNewFav As New XElement(XName.Get("Fav", ""))
                ElNewFav.Add(New XText(""))

                Dim MyXEL As XElement = XElement.Load(FilePfad)
                ' Counts the direct children of the root before the new entry is added, and that
                ' count becomes the new ID. Example: a root holding three Fav elements gives the
                ' new entry ID 3, while the first entry written by the Else branch has ID 0.
                Dim ElementsCount As Integer = MyXEL.Elements.Count

                ' The root's own ID attribute is overwritten on each save with the count from
                ' before this add, e.g. 3 in the example above.
                MyXEL.SetAttributeValue("ID", ElementsCount)
                ' Every parameter of AddElement is a String, so the arguments must stay in the
                ' same order as its parameters. A swap still compiles but files each value under
                ' the wrong element name.
                MyXEL.Add(AddElement(ElementsCount, clsDat.ID_GUID, txtFavName.Text, clsDat.Bat_Chemistry, clsDat.Bat_NennU, clsDat.Bat_NennC, clsDat.Bat_NennWh, _
                                     clsDat.Mess_RiCurrent, clsDat.Opt_AkkuName, clsDat.Opt_ArtNr, _
                                     clsDat.Opt_Hersteller, clsDat.Opt_Infos, clsDat.Opt_Kunde, _
                                     clsDat.Opt_Projekt, clsDat.Opt_RefNr, clsDat.Opt_Tester, _
                                     clsDat.Discharge_Current, clsDat.Discharge_CutOfU, clsDat.Prog_String))
                MyXEL.Save(FilePfad)
            Else
                Dim MyXD As New XmlDocument()
                ' DocumentElement is still Nothing here, so InsertBefore adds the declaration at
                ' the end of the empty document. That puts it first, ahead of the root appended
                ' next.
                MyXD.InsertBefore(MyXD.CreateXmlDeclaration("1.0", "utf-8", Nothing), MyXD.DocumentElement)
                MyXD.AppendChild(MyXD.CreateElement("Favoriten"))

                'Füge Fav den Favoriten hinzu
                MyXD.SelectSingleNode("Favoriten").AppendChild(MyXD.CreateElement("Fav"))

                'Weise dem Fav die entsprechenden Elemente zu ...
                Dim el As System.Xml.XmlElement = MyXD.SelectSingleNode("Favoriten/Fav")
                ' The first entry gets ID 0. A later save then counts one element and numbers the
                ' next entry 1.
                el.SetAttribute("ID", 0)

                ' Same child names and order as AddElement, so both branches of Save_Favorit
                ' produce the same Fav layout.
                el.AppendChild(MyXD.CreateElement("GUID")).InnerText = clsDat.ID_GUID
                el.AppendChild(MyXD.CreateElement("Fav_Name")).InnerText = txtFavName.Text
                el.AppendChild(MyXD.CreateElement("Bat_Chemistry")).InnerText = clsDat.Bat_Chemistry
                el.AppendChild(MyXD.CreateElement("Bat_NennU")).InnerText = clsDat.Bat_NennU
                el.AppendChild(MyXD.CreateElement("Bat_NennC")).InnerText = clsDat.Bat_NennC
                el.AppendChild(MyXD.CreateElement("Bat_NennWh")).InnerText = clsDat.Bat_NennWh
                el.AppendChild(MyXD.CreateElement("Mess_RiCurrent")).InnerText = clsDat.Mess_RiCurrent
                el.AppendChild(MyXD.CreateElement("Opt_AkkuName")).InnerText = clsDat.Opt_AkkuName
                el.AppendChild(MyXD.CreateElement("Opt_ArtNr")).InnerText = clsDat.Opt_ArtNr
                el.AppendChild(MyXD.CreateElement("Opt_Hersteller")).InnerText = clsDat.Opt_Hersteller
                el.AppendChild(MyXD.CreateElement("Opt_Infos")).InnerText = clsDat.Opt_Infos
                el.AppendChild(MyXD.CreateElement("Opt_Kunde")).InnerText = clsDat.Opt_Kunde
                el.AppendChild(MyXD.CreateElement("Opt_Projekt")).InnerText = clsDat.Opt_Projekt
                el.AppendChild(MyXD.CreateElement("Opt_RefNr")).InnerText = clsDat.Opt_RefNr
                el.AppendChild(MyXD.CreateElement("Opt_Tester")).InnerText = clsDat.Opt_Tester
                el.AppendChild(MyXD.CreateElement("Discharge_Current")).InnerText = clsDat.Discharge_Current
                el.AppendChild(MyXD.CreateElement("Discharge_CutOfU")).InnerText = clsDat.Discharge_CutOfU
                el.AppendChild(MyXD.CreateElement("Prog_String")).InnerText = clsDat.Prog_String
                el = Nothing
                MyXD.Save(FilePfad)
            End If
            ' Reached only when the save succeeded; any failure jumps to the empty Catch first.
            Me.Close()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Builds one detached Fav element: an ID attribute holding ElementsCount, then 18 child
    ''' elements in fixed order, one per string parameter. The caller adds it to the loaded root.
    ''' </summary>
    Private Function AddElement(ByVal ElementsCount As Long, ByVal sGUID As String, ByVal sFavName As String, ByVal sBat_Chemistry As String, ByVal sBat_NennU As String, _
                       ByVal sBat_NennC As String, ByVal sBat_NennWh As String, ByVal sMess_RiCurrent As String, _
                       ByVal sOpt_AkkuName As String, ByVal sOpt_ArtNr As String, ByVal sOpt_Hersteller As String, _
                       ByVal sOpt_Infos As String, ByVal sOpt_Kunde As String, ByVal sOpt_Projekt As String, _
                       ByVal sOpt_RefNr As String, ByVal sOpt_Tester As String, ByVal sDischarge_Current As String, _
                       ByVal sDischarge_CutOfU As String, ByVal sProg_String As String) As XElement

        Dim MyXmlElement As New XElement(XName.Get("Fav", ""))
        MyXmlElement.Add(New XAttribute(XName.Get("ID", ""), ElementsCount))
        MyXmlElement.Add(New XElement(XName.Get("GUID", ""), sGUID))
        MyXmlElement.Add(New XElement(XName.Get("Fav_Name", ""), sFavName))
        MyXmlElement.Add(New XElement(XName.Get("Bat_Chemistry", ""), sBat_Chemistry))
        MyXmlElement.Add(New XElement(XName.Get("Bat_NennU", ""), sBat_NennU))
        MyXmlElement.Add(New XElement(XName.Get("Bat_NennC", ""), sBat_NennC))
        MyXmlElement.Add(New XElement(XName.Get("Bat_NennWh", ""), sBat_NennWh))
        MyXmlElement.Add(New XElement(XName.Get("Mess_RiCurrent", ""), sMess_RiCurrent))
        MyXmlElement.Add(New XElement(XName.Get("Opt_AkkuName", ""), sOpt_AkkuName))
        MyXmlElement.Add(New XElement(XName.Get("Opt_ArtNr", ""), sOpt_ArtNr))
        MyXmlElement.Add(New XElement(XName.Get("Opt_Hersteller", ""), sOpt_Hersteller))
        MyXmlElement.Add(New XElement(XName.Get("Opt_Infos", ""), sOpt_Infos))
        MyXmlElement.Add(New XElement(XName.Get("Opt_Kunde", ""), sOpt_Kunde))
        MyXmlElement.Add(New XElement(XName.Get("Opt_Projekt", ""), sOpt_Projekt))
        MyXmlElement.Add(New XElement(XName.Get("Opt_RefNr", ""), sOpt_RefNr))
        MyXmlElement.Add(New XElement(XName.Get("Opt_Tester", ""), sOpt_Tester))
        MyXmlElement.Add(New XElement(XName.Get("Discharge_Current", ""), sDischarge_Current))
        MyXmlElement.Add(New XElement(XName.Get("Discharge_CutOfU", ""), sDischarge_CutOfU))
        MyXmlElement.Add(New XElement(XName.Get("Prog_String", ""), sProg_String))
        Return MyXmlElement
    End Function

    ''' <summary>
    ''' Only SaveSettings2 is wired to the button.
    ''' </summary>
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        'neue Versuch ... interessant um gezielt auf attribute zuzugreifen
        SaveSettings2()
    End Sub

    'ganz einfache Versuche mit XMLDocument statt XElement
    Private Sub SaveSettings()

        ' No Try block here: an IO or XML error propagates to the caller and the form stays open.
        Dim MyXD As New XmlDocument
        If Not File.Exists(FilePfad) Then
            Dim declarationNode As XmlDeclaration 'Deklaration der xml
            Dim commentNode As XmlComment 'Kommentar

            'Elternknoten
            Dim Settings As XmlElement
            Dim nodeFavoriten As XmlElement

            'Elternknoten mir Kindknoten
            Dim nodeFav As XmlElement

            'Deklartionsknoten einfügen - immer Text Format
            declarationNode = MyXD.CreateXmlDeclaration("1.0", "utf-8", "")
            ' The declaration has to be the first child of an XmlDocument, so it is appended
            ' before the comment and the root.
            MyXD.AppendChild(declarationNode)
            'Kommentar einfügen
            commentNode = MyXD.CreateComment("Favsettings im Xml-Format")
            MyXD.AppendChild(commentNode)
            'Hinzufügen der Knoten
            Settings = AppendElement(MyXD, "XmlSettings")
            'Attribut hinzufügen
            Settings.SetAttribute("LastSavingTime", Format(Now, "Long Time"))
            ' Builds the nesting XmlSettings, XMLFavoriten, Favoriten, Fav with AppendElement.
            ' Each call both creates the element and attaches it to the given parent.
            nodeFavoriten = AppendElement(Settings, "XMLFavoriten")
            nodeFav = AppendElement(nodeFavoriten, "Favoriten")
            Dim nodeFavName As XmlElement = AppendElement(nodeFav, "Fav")
            ' Battery and discharge values go into attributes, while the names go into child
            ' elements.
            nodeFavName.SetAttribute("NennU", clsDat.Bat_NennU)
            nodeFavName.SetAttribute("NennC", clsDat.Bat_NennC)
            nodeFavName.SetAttribute("Chem", clsDat.Bat_Chemistry)

            nodeFavName.SetAttribute("Current", clsDat.Discharge_Current)
            nodeFavName.SetAttribute("CutOfV", clsDat.Discharge_CutOfU)

            AppendElement(nodeFavName, "FavName").InnerText = txtFavName.Text
            AppendElement(nodeFavName, "Opt_AkkuName").InnerText = clsDat.Opt_AkkuName

            MyXD.Save(FilePfad)
        Else
            ' Clearing the resolver keeps Load from fetching external resources that the file
            ' might reference.
            MyXD.XmlResolver = Nothing
            MyXD.Load(FilePfad)
            ' The new Fav is appended straight under the document element, whatever that root is.
            ' In a file this method created, that places it beside XMLFavoriten, not inside
            ' Favoriten.
            Dim xr As XmlElement = MyXD.DocumentElement

            'Erstelle die entsprechenden Element ...
            Dim xe1 As XmlElement = MyXD.CreateElement("Fav")
            ' Attributes and elements must be created by MyXD itself, because XmlDocument rejects
            ' nodes owned by another document.
            Dim xa1 As XmlAttribute = MyXD.CreateAttribute("NennU")
            Dim xa2 As XmlAttribute = MyXD.CreateAttribute("NennC")
            Dim xa3 As XmlAttribute = MyXD.CreateAttribute("Chem")
            Dim xa4 As XmlAttribute = MyXD.CreateAttribute("Current")
            Dim xa5 As XmlAttribute = MyXD.CreateAttribute("CutOfV")
            Dim xe01 As XmlElement = MyXD.CreateElement("FavName")
            Dim xe05 As XmlElement = MyXD.CreateElement("Opt_AkkuName")

            'Wert den Nodes zuweisen ...
            xe01.InnerText = txtFavName.Text
            xe05.InnerText = clsDat.Opt_AkkuName

            xa1.Value = clsDat.Bat_NennU
            xa2.Value = clsDat.Bat_NennC
            xa3.Value = clsDat.Bat_Chemistry
            xa4.Value = clsDat.Discharge_Current
            xa5.Value = clsDat.Discharge_CutOfU

            'Zuweisen
            xe1.Attributes.Append(xa1)
            xe1.Attributes.Append(xa2)
            xe1.Attributes.Append(xa3)
            xe1.Attributes.Append(xa4)
            xe1.Attributes.Append(xa5)
            xe1.AppendChild(xe01)
            xe1.AppendChild(xe05)
            xr.AppendChild(xe1)

            'Daten speichern
            MyXD.Save(FilePfad)
        End If
        ' Runs only after Save returned without an exception.
        Me.Close()
    End Sub
    ''' <summary>
    ''' Writes one Fav with five attributes (NennU, NennC, Chem, Current, CutOfV) and 16 child
    ''' elements. Both branches build the same nodes in the same order; they differ only in whether
    ''' a new document with a Favoriten root is made or the existing root is extended. Without a Try
    ''' block, errors reach btnSave_Click and the form stays open.
    ''' </summary>
    Private Sub SaveSettings2()

        Dim MyXD As New XmlDocument
        If Not File.Exists(FilePfad) Then
            Dim declarationNode As XmlDeclaration 'Deklaration der xml
            Dim commentNode As XmlComment 'Kommentar

            'Deklartionsknoten einfügen - immer Text Format
            declarationNode = MyXD.CreateXmlDeclaration("1.0", "UTF-8", "yes")
            'Kommentar einfügen
            commentNode = MyXD.CreateComment("Favorits XML Generated File")

            ' Nodes can be created detached and attached later. The document tree is only
            ' assembled further down.
            Dim nodeFavoriten As XmlElement = MyXD.CreateElement("Favoriten")

            Dim nodeFav As XmlElement = MyXD.CreateElement("Fav")
            Dim xa1 As XmlAttribute = MyXD.CreateAttribute("NennU")
            xa1.Value = clsDat.Bat_NennU
            Dim xa2 As XmlAttribute = MyXD.CreateAttribute("NennC")
            xa2.Value = clsDat.Bat_NennC
            Dim xa3 As XmlAttribute = MyXD.CreateAttribute("Chem")
            xa3.Value = clsDat.Bat_Chemistry
            Dim xa4 As XmlAttribute = MyXD.CreateAttribute("Current")
            xa4.Value = clsDat.Discharge_Current
            Dim xa5 As XmlAttribute = MyXD.CreateAttribute("CutOfV")
            xa5.Value = clsDat.Discharge_CutOfU

            Dim xGUID As XmlElement = MyXD.CreateElement("id")
            xGUID.InnerText = clsDat.ID_GUID
            Dim xFavName As XmlElement = MyXD.CreateElement("FavName")
            xFavName.InnerText = txtFavName.Text
            Dim xOptAkkuName As XmlElement = MyXD.CreateElement("Opt_AkkuName")
            xOptAkkuName.InnerText = clsDat.Opt_AkkuName
            Dim xOptArtNr As XmlElement = MyXD.CreateElement("Opt_ArtNr")
            xOptArtNr.InnerText = clsDat.Opt_ArtNr
            Dim xOpt_Hersteller As XmlElement = MyXD.CreateElement("Opt_Hersteller")
            xOpt_Hersteller.InnerText = clsDat.Opt_Hersteller
            Dim xOpt_Infos As XmlElement = MyXD.CreateElement("Opt_Infos")
            xOpt_Infos.InnerText = clsDat.Opt_Infos
            Dim xOpt_Kunde As XmlElement = MyXD.CreateElement("Opt_Kunde")
            xOpt_Kunde.InnerText = clsDat.Opt_Kunde
            Dim xOpt_Projekt As XmlElement = MyXD.CreateElement("Opt_Projekt")
            xOpt_Projekt.InnerText = clsDat.Opt_Projekt
            Dim xOpt_RefNr As XmlElement = MyXD.CreateElement("Opt_RefNr")
            xOpt_RefNr.InnerText = clsDat.Opt_RefNr
            Dim xOpt_Tester As XmlElement = MyXD.CreateElement("Opt_Tester")
            xOpt_Tester.InnerText = clsDat.Opt_Tester

            Dim xucS3_C_Rate As XmlElement = MyXD.CreateElement("ucStep3_rdb")
            ' Maps the C-rate radio buttons to a code: "05", 1, 2, "max", or "custom" when none of
            ' the four is checked. The integers become text by implicit conversion, so rdb_2C
            ' checked writes "2".
            If frmN.ucS3.rdb_05C.Checked = True Then
                xucS3_C_Rate.InnerText = "05"
            ElseIf frmN.ucS3.rdb_1C.Checked = True Then
                xucS3_C_Rate.InnerText = 1
            ElseIf frmN.ucS3.rdb_2C.Checked = True Then
                xucS3_C_Rate.InnerText = 2
            ElseIf frmN.ucS3.rdb_Max.Checked = True Then
                xucS3_C_Rate.InnerText = "max"
            Else
                xucS3_C_Rate.InnerText = "custom"
            End If

            Dim xucS3_preCharge As XmlElement = MyXD.CreateElement("ucStep3_pre")
            ' The checkbox state is written as 1 or 0.
            If frmN.ucS3.chkPre_Charge.Checked = True Then
                xucS3_preCharge.InnerText = 1
            Else
                xucS3_preCharge.InnerText = 0
            End If
            Dim xucS3_numRamp As XmlElement = MyXD.CreateElement("ucStep3_ramp")
            ' If Value is not already a string, the implicit conversion to text follows the
            ' current culture, so a fractional value may be written with a comma.
            xucS3_numRamp.InnerText = frmN.ucS3.numRampe.Value
            Dim xucS3_messart As XmlElement = MyXD.CreateElement("ucStep3_messart")
            xucS3_messart.InnerText = clsDat.Mess_Art
            Dim xucS3_ricurrent As XmlElement = MyXD.CreateElement("ucStep3_ricurrent")
            xucS3_ricurrent.InnerText = clsDat.Mess_RiCurrent

            Dim xucS3_SList As XmlElement = MyXD.CreateElement("ucStep3_steps")

            ' For a programmed discharge the step grid is saved separately under a name derived
            ' from the GUID, and only that name goes into ucStep3_steps. Example: GUID "abc" gives
            ' "fav_abc.xml". For every other Mess_Art, Prog_String is stored inline.
            If clsDat.Mess_Art = CTyp_Messart.Programm_Entladung Then
                Dim filename As String = "fav_" & clsDat.ID_GUID & ".xml"
                'speichern unter 
                frmN.ucS3.SaveGridAS_Favorit(filename)
                xucS3_SList.InnerText = filename
            Else
                xucS3_SList.InnerText = clsDat.Prog_String
            End If

            'Hinzufügen der Knoten
            MyXD.AppendChild(declarationNode)
            MyXD.AppendChild(commentNode)
            MyXD.AppendChild(nodeFavoriten)

            'Favoriten 
            nodeFavoriten.AppendChild(nodeFav)
            ' Attributes are written in the order they are appended.
            nodeFav.Attributes.Append(xa1)
            nodeFav.Attributes.Append(xa2)
            nodeFav.Attributes.Append(xa3)
            nodeFav.Attributes.Append(xa4)
            nodeFav.Attributes.Append(xa5)
            nodeFav.AppendChild(xGUID)
            nodeFav.AppendChild(xFavName)
            nodeFav.AppendChild(xOptAkkuName)
            nodeFav.AppendChild(xOptArtNr)
            nodeFav.AppendChild(xOpt_Hersteller)
            nodeFav.AppendChild(xOpt_Infos)
            nodeFav.AppendChild(xOpt_Kunde)
            nodeFav.AppendChild(xOpt_Projekt)
            nodeFav.AppendChild(xOpt_RefNr)
            nodeFav.AppendChild(xOpt_Tester)
            nodeFav.AppendChild(xucS3_C_Rate)
            nodeFav.AppendChild(xucS3_preCharge)
            nodeFav.AppendChild(xucS3_numRamp)
            nodeFav.AppendChild(xucS3_messart)
            nodeFav.AppendChild(xucS3_ricurrent)
            nodeFav.AppendChild(xucS3_SList)

            'Daten speichern
            MyXD.Save(FilePfad)
        Else
            ' Same as in SaveSettings: external references in the loaded file are not resolved.
            MyXD.XmlResolver = Nothing
            MyXD.Load(FilePfad)
            ' Whatever root the existing file has (Favoriten, or XmlSettings from SaveSettings),
            ' the new Fav becomes its last child.
            Dim xr As XmlElement = MyXD.DocumentElement

            'Erstelle die entsprechenden Element ...
            Dim nodeFav As XmlElement = MyXD.CreateElement("Fav")

            Dim xa1 As XmlAttribute = MyXD.CreateAttribute("NennU")
            Dim xa2 As XmlAttribute = MyXD.CreateAttribute("NennC")
            Dim xa3 As XmlAttribute = MyXD.CreateAttribute("Chem")
            Dim xa4 As XmlAttribute = MyXD.CreateAttribute("Current")
            Dim xa5 As XmlAttribute = MyXD.CreateAttribute("CutOfV")

            Dim xGUID As XmlElement = MyXD.CreateElement("id")
            xGUID.InnerText = clsDat.ID_GUID
            Dim xFavName As XmlElement = MyXD.CreateElement("FavName")
            xFavName.InnerText = txtFavName.Text
            Dim xOptAkkuName As XmlElement = MyXD.CreateElement("Opt_AkkuName")
            xOptAkkuName.InnerText = clsDat.Opt_AkkuName
            Dim xOptArtNr As XmlElement = MyXD.CreateElement("Opt_ArtNr")
            xOptArtNr.InnerText = clsDat.Opt_ArtNr
            Dim xOpt_Hersteller As XmlElement = MyXD.CreateElement("Opt_Hersteller")
            xOpt_Hersteller.InnerText = clsDat.Opt_Hersteller
            Dim xOpt_Infos As XmlElement = MyXD.CreateElement("Opt_Infos")
            xOpt_Infos.InnerText = clsDat.Opt_Infos
            Dim xOpt_Kunde As XmlElement = MyXD.CreateElement("Opt_Kunde")
            xOpt_Kunde.InnerText = clsDat.Opt_Kunde
            Dim xOpt_Projekt As XmlElement = MyXD.CreateElement("Opt_Projekt")
            xOpt_Projekt.InnerText = clsDat.Opt_Projekt
            Dim xOpt_RefNr As XmlElement = MyXD.CreateElement("Opt_RefNr")
            xOpt_RefNr.InnerText = clsDat.Opt_RefNr
            Dim xOpt_Tester As XmlElement = MyXD.CreateElement("Opt_Tester")
            xOpt_Tester.InnerText = clsDat.Opt_Tester

            Dim xucS3_C_Rate As XmlElement = MyXD.CreateElement("ucStep3_rdb")
            If frmN.ucS3.rdb_05C.Checked = True Then
                xucS3_C_Rate.InnerText = "05"
            ElseIf frmN.ucS3.rdb_1C.Checked = True Then
                xucS3_C_Rate.InnerText = 1
            ElseIf frmN.ucS3.rdb_2C.Checked = True Then
                xucS3_C_Rate.InnerText = 2
            ElseIf frmN.ucS3.rdb_Max.Checked = True Then
                xucS3_C_Rate.InnerText = "max"
            Else
                xucS3_C_Rate.InnerText = "custom"
            End If
            Dim xucS3_preCharge As XmlElement = MyXD.CreateElement("ucStep3_pre")
            If frmN.ucS3.chkPre_Charge.Checked = True Then
                xucS3_preCharge.InnerText = 1
            Else
                xucS3_preCharge.InnerText = 0
            End If
            Dim xucS3_numRamp As XmlElement = MyXD.CreateElement("ucStep3_ramp")
            xucS3_numRamp.InnerText = frmN.ucS3.numRampe.Value
            Dim xucS3_messart As XmlElement = MyXD.CreateElement("ucStep3_messart")
            xucS3_messart.InnerText = clsDat.Mess_Art
            Dim xucS3_ricurrent As XmlElement = MyXD.CreateElement("ucStep3_ricurrent")
            xucS3_ricurrent.InnerText = clsDat.Mess_RiCurrent

            Dim xucS3_SList As XmlElement = MyXD.CreateElement("ucStep3_steps")

            ' Same naming as in the new-file branch. Each favourite's grid file is tied to
            ' clsDat.ID_GUID at the time of saving.
            If clsDat.Mess_Art = CTyp_Messart.Programm_Entladung Then
                Dim filename As String = "fav_" & clsDat.ID_GUID & ".xml"
                'speichern unter 
                frmN.ucS3.SaveGridAS_Favorit(filename)
                xucS3_SList.InnerText = filename
            Else
                xucS3_SList.InnerText = clsDat.Prog_String
            End If


            'Wert den Nodes zuweisen ...
            xa1.Value = clsDat.Bat_NennU
            ' Attribute values can be set at any point before the attributes are appended and the
            ' document is saved.
            xa2.Value = clsDat.Bat_NennC
            xa3.Value = clsDat.Bat_Chemistry
            xa4.Value = clsDat.Discharge_Current
            xa5.Value = clsDat.Discharge_CutOfU

            'Zuweisen
            nodeFav.Attributes.Append(xa1)
            nodeFav.Attributes.Append(xa2)
            nodeFav.Attributes.Append(xa3)
            nodeFav.Attributes.Append(xa4)
            nodeFav.Attributes.Append(xa5)
            nodeFav.AppendChild(xGUID)
            nodeFav.AppendChild(xFavName)
            nodeFav.AppendChild(xOptAkkuName)
            nodeFav.AppendChild(xOptArtNr)
            nodeFav.AppendChild(xOpt_Hersteller)
            nodeFav.AppendChild(xOpt_Infos)
            nodeFav.AppendChild(xOpt_Kunde)
            nodeFav.AppendChild(xOpt_Projekt)
            nodeFav.AppendChild(xOpt_RefNr)
            nodeFav.AppendChild(xOpt_Tester)
            nodeFav.AppendChild(xucS3_C_Rate)
            nodeFav.AppendChild(xucS3_preCharge)
            nodeFav.AppendChild(xucS3_numRamp)
            nodeFav.AppendChild(xucS3_messart)
            nodeFav.AppendChild(xucS3_ricurrent)
            nodeFav.AppendChild(xucS3_SList)
            ' The Fav goes into the tree only now, after all its attributes and children are in
            ' place.
            xr.AppendChild(nodeFav)

            'Daten speichern
            MyXD.Save(FilePfad)
        End If

        ' Runs only when both branches finished without an exception.
        Me.Close()
    End Sub

    'Ergänzung Knoten
    Private Function AppendElement(ByVal ndParent As Xml.XmlNode, ByVal ElName As String) As XmlElement
        ' The element must be created by the document that owns ndParent. For a Document node
        ' OwnerDocument is Nothing, which is why the node type is checked first.
        Dim xdc As XmlDocument
        Dim xe As Xml.XmlElement

        If ndParent.NodeType = XmlNodeType.Document Then
            ' The implicit cast to XmlDocument is valid because NodeType Document was just
            ' confirmed.
            xdc = ndParent
        Else
            'Eigentlich überflüssig ... da von ndParent zum Dokument deligiert wird ...
            xdc = ndParent.OwnerDocument
        End If

        'Knoten erzeugen
        xe = xdc.CreateElement(ElName)

        'Knoten anhängen
        ndParent.AppendChild(xe)

        ' Returns the new, already attached element so callers can nest further elements under it
        ' or set InnerText directly, as SaveSettings does.
        Return xe
    End Function

    ''' <summary>
    ''' Replaces the caption, label and button texts with strings fetched by key when the form
    ''' loads.
    ''' </summary>
    Private Sub frmSaveAsFavorit_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = getRMValue("String51")
        lblFavName.Text = getRMValue("String50")
        btnCancel.Text = getRMValue("String49")
        btnSave.Text = getRMValue("String1")
    End Sub
End Class
