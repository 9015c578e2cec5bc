Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports TORTERIO.TORTERIOAcadConn.TORTERIOAcConn
Imports TORTERIO.TORTERIOAcadConn.TORTERIOAcTools
Imports TORTERIO.TORTERIOTools
Imports TORTERIO.TORTERIOTools.TORTERIOMessaging
Imports TORTERIO.TORTERIOTools.TORTERIOString
Imports TORTERIO.TORTERIOTools.ISHVBXEvaluator
Imports TORTERIO.OOC.OOCConfig.OOCConfigData
Imports TORTERIO.OOC.OOCKernel
Imports TORTERIOMapConn

Public Class ExChangeMain

    Private Const CKP As String = "TORTERIOKey_"


#Region "ShpImport, ShpEXport"
    ''' <summary>
    ''' Shape-Import --> füllt Import-DS mit Daten aus SHP-Dateien (1. CM via UserForm, 2. F_Import_ShapeErg)
    ''' Dim retArr As ObjectId() = TORTERIO.OOC.ExChangeMain.ShpImport(AcadDoc, OOCDispReps, RetDs)
    ''' </summary>
    ''' <param name="AcadDoc">acad-Dokument</param>
    ''' <param name="OOCDispReps">Shape-Definitionen</param>
    ''' <param name="RetDS">projektausgabe: Importergebnis</param>
    ''' <returns>ObjectId-Liste mit importierter Geometrie</returns>
    ''' <remarks>
    ''' *** B38_Exchange-BOG
    ''' ImportTimeStamp: 20060425
    ''' </remarks>
    Public Overloads Shared Function ShpImport(ByRef AcadDoc As Document, _
                                               ByRef OOCDispReps As Collection, _
                                               ByRef RetDS As DataSet _
                                               ) As ObjectId()
        ' Starts as an empty array, so the caller gets an empty array rather than Nothing after a
        ' cancel, an error, or the FDO path, which puts its geometry into RetDS and never fills
        ' this array.
        Dim imp_ID_arr As ObjectId() = New ObjectId() {}
        ' RetDS is ByRef, so a caller that passes Nothing gets this new DataSet back; the FDO
        ' branch adds one table per shapefile to it.
        If RetDS Is Nothing Then RetDS = New DataSet
        ' Declared outside the Try so that the Finally block can dispose the dialog even when its
        ' constructor, setOOCConfig or ShowDialog throws.
        Dim Dia_Exchange_Shape As F_Exchange_Shape = Nothing
        Try
            Dia_Exchange_Shape = New F_Exchange_Shape
            '2. setzen der DispReps, die als Auswahl zur Verfügung stehen sollen
            If Dia_Exchange_Shape.setOOCConfig(OOCDispReps) Then 'nur, wenn OOCConfig korrekt generiert werden konnte
                '3. Formular präsentieren, warten bis OK --> dann weiter
                Dia_Exchange_Shape.ShowDialog()
                ' Only an OK close continues; any other close returns the empty array and goes
                ' straight to the Finally block.
                If Dia_Exchange_Shape.ButtonPressed_OK Then
                    ' The configuration choice is read from My.Settings.ImportConfigName, not from
                    ' the dialog controls; an empty setting ends the import with the console
                    ' message in the ElseIf branch.
                    If My.Settings.ImportConfigName.Length > 0 Then
                        '3.1. Solllte mind. eine ShapeDatei selektiert sein --> DispRep definieren (erster Eintrag in COMB-Liste)
                        Dim retColl As Collection = Dia_Exchange_Shape.FilesSelected
                        ' The entries are full file paths, because the name is taken from the part
                        ' after the last backslash; a Nothing or empty collection produces the
                        ' "Keine ShapeDateien" message.
                        If Not retColl Is Nothing AndAlso retColl.Count > 0 Then
                            '3.2. DispRep_Definition sichern
                            My.Settings.Save()
                            '4. Daten IMportieren, ShpDatei für Shape als separaten Layer importieren (Default-Name kann hinterher im ODTableNames gefunden werden
                            If Dia_Exchange_Shape.ImportViaFdo Then
                                ' FDO path: each file comes back as a DataTable and is collected
                                ' in RetDS, while imp_ID_arr stays empty, so callers of this
                                ' branch must read RetDS instead of the returned ids.
                                For Each entry As String In retColl
                                    ' ShpName is the part that TORTERIO_StringPart returns for
                                    ' index -1 of the upper-cased path, with ".SHP" removed; it
                                    ' appears in the progress message, and the other branch also
                                    ' uses it in layer and OD table names.
                                    Dim ShpName As String = TORTERIOString.TORTERIO_StringPart(entry.ToUpper, -1, "\").Replace(".SHP", "")
                                    ' The progress line is written first and the element count is
                                    ' appended after the file has been read, so one line per file
                                    ' shows name and count.
                                    AcSendMessage(vbCr & "Import " & ShpName, False, False, True)
                                    ' Only tables with at least one row are added. If the returned
                                    ' table name already exists in RetDS, DataSet.Tables.Add
                                    ' throws, and the outer Catch ends the whole import with the
                                    ' "Fehler bei Shape-Import" message.
                                    Dim RetDetTable As DataTable = TORTERIOFdoConn.getShapeGeoms(entry, _
                                                                                            My.Settings.LayerNamePrefix, _
                                                                                            True, True, "", True, GetType(Polyline2d), New Extents3d())
                                    If RetDetTable IsNot Nothing AndAlso RetDetTable.Rows.Count > 0 Then
                                        RetDS.Tables.Add(RetDetTable)
                                        AcSendMessage(" (" & RetDetTable.Rows.Count.ToString & " Elemente)", True, False, True)
                                    End If
                                Next
                            Else
                                ' entityCnt sums the counts over all files, and TableNameList
                                ' gathers the layer names of the files that produced entities,
                                ' each preceded by a comma.
                                Dim entityCnt As Integer = 0
                                Dim TableNameList As String = ""
                                For Each entry As String In retColl
                                    Dim ShpName As String = TORTERIOString.TORTERIO_StringPart(entry.ToUpper, -1, "\").Replace(".SHP", "")
                                    AcSendMessage(vbCr & "Import " & ShpName, False, False, True)
                                    ' Each file gets its own layer name and OD table name, built
                                    ' from the settings prefixes plus ShpName; the returned count
                                    ' decides whether that layer is added to the selection filter.
                                    Dim shpEntityCnt As Integer = importShape(entry, My.Settings.LayerNamePrefix & ShpName, _
                                                                              My.Settings.ODTableNamePrefix & ShpName)
                                    AcSendMessage(" (" & shpEntityCnt.ToString & " Elemente)", True, False, True)
                                    If shpEntityCnt > 0 Then
                                        ' Example: with prefix "SHP_" and the files ROADS and
                                        ' RIVERS both returning entities, the list becomes
                                        ' ",SHP_ROADS,SHP_RIVERS".
                                        TableNameList &= "," & My.Settings.LayerNamePrefix & ShpName
                                        entityCnt += shpEntityCnt
                                    End If
                                Next
                                ' A list longer than two characters has at least one name after
                                ' the leading comma; files that imported nothing are left out of
                                ' the list and do not count.
                                If entityCnt > 0 AndAlso TableNameList.Length > 2 Then
                                    AcSendMessage(vbCr & "Import-Geometrie abgeschlossen, Konvertierung in OOC-Elemente", True, False, True)
                                    ' Mid from position 2 drops the leading comma:
                                    ' ",SHP_ROADS,SHP_RIVERS" becomes "SHP_ROADS,SHP_RIVERS".
                                    TableNameList = Mid(TableNameList, 2)
                                    ' The comma list is passed as the filter to
                                    ' getSelectionSet_ByObjectType with object type "*"; the ids
                                    ' of the resulting selection set become the function's return
                                    ' value.
                                    Dim AcadSSet As SelectionSet = getSelectionSet_ByObjectType(AcadDoc.Editor, "*", TableNameList, True)
                                    If Not AcadSSet Is Nothing AndAlso AcadSSet.GetObjectIds.Length > 0 Then
                                        imp_ID_arr = AcadSSet.GetObjectIds()
                                    End If
                                Else
                                    ' Reached when every selected file reported zero entities, so
                                    ' no selection is made and the returned array stays empty.
                                    AcSendMessage(vbCr & "Keine Geometrie importiert, Abbruch", True, False, True)
                                End If
                            End If
                        Else
                            TORTERIOMessaging.MessageAdd2("Keine ShapeDateien für Import vorhanden/selektiert")
                        End If
                    ElseIf My.Settings.ImportConfigName.Length = 0 Then
                        AcSendMessage(vbCr & "Keine Konfiguration für import ausgewählt, Abbruch", True, False, True)
                    End If
                End If
            Else
                TORTERIOMessaging.MessageAdd2("Keine Konfiguration für Import definiert")
            End If
        Catch ex As Exception
            ' Any exception in dialog setup, reading or selection ends here; the caller still
            ' receives imp_ID_arr, which is empty unless the selection step had already run.
            TORTERIOMessaging.MessageAdd2("Fehler bei Shape-Import", ex)
        Finally
            ' Runs on every path, including OK, cancel and exceptions, so the dialog is disposed
            ' once per call.
            If Not Dia_Exchange_Shape Is Nothing Then
                Dia_Exchange_Shape.Dispose()
                Dia_Exchange_Shape = Nothing
            End If
        End Try
        Return imp_ID_arr
    End Function


    ''' <summary>
    ''' Vorbereitung ShpExport orga-CM: Zielverzeichnis, Selektion welche Shapes sollen exportiert werden
    ''' Aufruf:
    '''   Dim retDispRep As TORTERIO.OOC.OOCConfig.OOCConfigData.OOCDispRep 
    '''   Dim retShapeDir As String = ""
    '''   Dim retOverWriteExisting As Boolean = False
    '''   Dim retDissolveBeforeExport As Boolean = True
    '''   Dim retDissolveIslandsBeforeExport As Boolean = False
    '''   Dim RetScale As Integer
    '''   Dim SelectedShapeFiles As Collection
    '''   If TORTERIO.OOC.ExChangeMain.ShpExportgetOptions(AcadDoc, OOCDispReps, True, retDispRep, retShapeDir, retOverWriteExisting _
    '''                                              , retDissolveBeforeExport _
    '''                                              , retDissolveIslandsBeforeExport _
    '''                                              , RetScale _
    '''                                              , SelectedShapeFiles) Then
    ''' </summary>
    ''' <param name="AcadDoc">Acad-Document</param>
    ''' <param name="OOCDispReps">Liste mit möglichen Disprep-Definitionen, die für den Export in Frage kommen</param>
    ''' <param name="checkExportDir">True: checkt Verzeichnis ob vorhanden, False: nein</param>
    ''' <param name="returnDispRep">die für den Export zu verwendende DispRep</param>
    ''' <param name="returnDestDirectory">Verzeichnis in dem die ShapeDateien geschreiben werden sollen</param>
    ''' <param name="returnOverWriteExisting">True:bestehende Dateien überschreiben, False: nein</param>
    ''' <param name="returnDissolveBeforeExport">true:...</param>
    ''' <param name="returnDissolveIslandsBeforeExport">true: Inseln vor dem Export auflösen</param>
    ''' <param name="ReturnScaleFilter">int:Faktor Filterbereich: der Wert wird mit 100 multipliziert und ergibt die Größe des ScaleSets</param>
    ''' <param name="returnShpSelectedList">Collection: Liste mit zu bearbeitenden Shapes</param>
    ''' <returns>true: alles i.O., false: Fehler</returns>
    ''' <remarks>
    ''' *** B39_Exchange-BOG
    ''' CreateTimeStamp: 20110720
    ''' </remarks>
    Public Overloads Shared Function ShpExportgetOptions(ByRef AcadDoc As Document, _
                                               ByRef OOCDispReps As Collection, _
                                               ByVal checkExportDir As Boolean, _
                                               ByRef returnDispRep As OOCConfig.OOCConfigData.OOCDispRep, _
                                               ByRef returnDestDirectory As String, _
                                               ByRef returnOverWriteExisting As Boolean, _
                                               ByRef returnDissolveBeforeExport As Boolean, _
                                               ByRef returnDissolveIslandsBeforeExport As Boolean, _
                                               ByRef returnScaleFilter As Integer, _
                                               ByRef returnShpSelectedList As Collection _
                                               ) As Boolean
        ' Stays False until every output has been set, so a False result means the ByRef outputs
        ' must not be used. returnDispRep is not cleared first, so the Nothing check below only
        ' detects a missing match when the caller passes Nothing.
        Dim res As Boolean = False
        Dim Dia_Exchange_Shape As F_Exchange_Shape = Nothing
        Dim ShapesSelectedList As Collection = Nothing
        Try
            ' The dialog class is shared with ShpImport. Here it is switched to export before
            ' setOOCConfig and ShowDialog; ShpImport leaves this property at its default.
            Dia_Exchange_Shape = New F_Exchange_Shape
            '0. Formular für Export anzeigen
            Dia_Exchange_Shape.ShowForImport = False
            '1. Check ob Verzeichnis in Config vorhanden, wenn nicht: anlegen?
            '2. setzen der DispReps, die als Auswahl zur Verfügung stehen sollen
            If Dia_Exchange_Shape.setOOCConfig(OOCDispReps) Then 'nur, wenn OOCConfig korrekt generiert werden konnte
                '3. Formular präsentieren, warten bis OK --> dann weiter
                Dia_Exchange_Shape.ShowDialog()
                If Dia_Exchange_Shape.ButtonPressed_OK Then
                    ' Unlike the import, the export reads the configuration name directly from the
                    ' combo box text; an empty text returns False without any message.
                    If Dia_Exchange_Shape.COMB_ImportConfig.Text.Length > 0 Then
                        '3.2. CheckVzOK
                        If checkExportDir Then
                            ' The user is asked only when checkExportDir is True. Yes creates the
                            ' directory; No or Cancel leave it missing, and the next check then
                            ' reports "Zielverzeichnis existiert nicht" and returns False.
                            If Not My.Computer.FileSystem.DirectoryExists(Dia_Exchange_Shape.Directory) Then
                                If MsgBox("Verzeichnis existiert nicht, anlegen?", _
                                          MsgBoxStyle.YesNoCancel) = MsgBoxResult.Yes Then
                                    ' My.Computer.FileSystem.CreateDirectory also creates any
                                    ' missing parent directories of the path.
                                    My.Computer.FileSystem.CreateDirectory(Dia_Exchange_Shape.Directory)
                                End If
                            End If
                        End If
                        '3.3. DispRep suchen + return setzen
                        If Not checkExportDir OrElse My.Computer.FileSystem.DirectoryExists(Dia_Exchange_Shape.Directory) Then
                            ' The first DispRep whose Name equals the combo text is taken; later
                            ' entries with the same name are ignored.
                            For Each dispRepDef As OOCConfig.OOCConfigData.OOCDispRep In OOCDispReps
                                If dispRepDef.Name = Dia_Exchange_Shape.COMB_ImportConfig.Text Then
                                    returnDispRep = dispRepDef
                                    Exit For
                                End If
                            Next
                            If Not returnDispRep Is Nothing Then
                                '3.3. HP: Returngrößen setzen
                                returnDestDirectory = Dia_Exchange_Shape.Directory
                                returnOverWriteExisting = Dia_Exchange_Shape.OverWriteExistingFiles
                                returnDissolveBeforeExport = Dia_Exchange_Shape.DissolveBeforeExport
                                returnDissolveIslandsBeforeExport = Dia_Exchange_Shape.DissolveIslandsBeforeExport
                                returnScaleFilter = Dia_Exchange_Shape.ExportScaleFilter
                                'ausgewählte Shapes --> Liste mit diesen Namen
                                returnShpSelectedList = New Collection
                                ' Each checked item is stored with its upper-cased name as the
                                ' key, so callers can look files up by name. Collection keys
                                ' ignore case, so two checked names that differ only in case make
                                ' Add throw, and the Catch then returns False.
                                For Each ItemName As String In Dia_Exchange_Shape.LST_FilesToHandle.CheckedItems
                                    returnShpSelectedList.Add(ItemName, ItemName.ToUpper)
                                Next
                                ' Settings are saved only on this successful path; a cancel, a
                                ' missing directory or an unmatched DispRep leaves them unsaved.
                                My.Settings.Save()
                                res = True
                            End If
                        Else
                            TORTERIO.TORTERIOTools.TORTERIOMessaging.MessageAdd2("Zielverzeichnis existiert nicht" & vbCrLf & Dia_Exchange_Shape.Directory)
                        End If
                    End If
                End If
            Else
                TORTERIO.TORTERIOTools.TORTERIOMessaging.MessageAdd2("Keine Konfiguration für Import definiert")
            End If
        Catch ex As Exception
            TORTERIO.TORTERIOTools.TORTERIOMessaging.MessageAdd2("Fehler bei Shape-Import", ex)
        Finally
            If Not Dia_Exchange_Shape Is Nothing Then
                Dia_Exchange_Shape.Dispose()
                Dia_Exchange_Shape = Nothing
            End If
        End Try
        Return res
    End Function

    ''' <summary>
    ''' schreibt die importierte "Rohgeometrie" als OOC-Objekt in die DB
    ''' Aufruf:
    '''   TORTERIO.OOC.ExChangeMain.evalGeomToOOCObject(OOCKernel, AcadDoc, RetDS, OOCConfigData, retDispRep.Name, My.Settings.LayerNameSuffix_Err, ShpImportEvalMode)
    ''' </summary>
    ''' <param name="OOCKernel">OOC-Object</param>
    ''' <param name="AcadDoc">acad-Dokument</param>
    ''' <param name="DS">Import-DS</param>
    ''' <param name="OOCConfigData">Pass</param>
    ''' <param name="ImportDispRepName">durch den Benutzer gewählte DispRep--Name</param>
    ''' <param name="ErrLayerSuffix">Rückfall-LayerErr-Suffix, falls in OOC-Config nicht vorhanden</param>
    ''' <param name="ShpImportEvalMode">Modus der Formelauswertung (siehe FormulaEval)</param>
    ''' <returns>true: Auswertung durchgeführt, false: Fehler</returns>
    ''' <remarks>
    '''  *** LOB_OOC-Funktion
    ''' </remarks>
    Public Shared Function evalGeomToOOCObject(ByRef OOCKernel As TORTERIO.OOC.OOCKernel.Application, _
                           ByRef AcadDoc As Document, _
                           ByRef DS As DataSet, _
                           ByRef OOCConfigData As OOCConfig.OOCConfigData, _
                           ByVal ImportDispRepName As String, _
                           ByVal ErrLayerSuffix As String, _
                           ByVal ShpImportEvalMode As Integer _
                           ) As Boolean
        ' True means every table was processed and the transaction committed; unmatched rows do
        ' not turn the result to False.
        Dim res As Boolean = False
        Dim TrAct As Transaction = Nothing
        Try
            ' An empty or missing DataSet is reported and returns False without starting a
            ' transaction.
            If Not DS Is Nothing AndAlso Not DS.Tables Is Nothing AndAlso DS.Tables.Count > 0 Then
                ' One transaction covers all tables and rows. It is committed only after the last
                ' row; an exception disposes it uncommitted in the Finally block, so all
                ' error-layer moves of this call are rolled back.
                TrAct = AcadDoc.TransactionManager.StartTransaction
                'alle Tabellen+Shapes durchlaufen und auswerten:
                For Each tab As DataTable In DS.Tables
                    'messenden Output ausgeben
                    AcSendMessage("Analyse Shape-Werte ==> OoC ('" & tab.TableName & "')", True, False, True)
                    'Markierungen vorbelegen
                    For Each row As DataRow In tab.Rows
                        ' Every row needs the columns OOCObjectID, OOCDrawFuncID, ShapeName,
                        ' EntIsIsland and EntHandle. A missing column throws outside the inner
                        ' Try, and the whole evaluation then fails and is rolled back.
                        row.Item("OOCObjectID") = -1
                        row.Item("OOCDrawFuncID") = -1
                        'Den Formeln der definierten OOCObjects der Reihe nach versuchen, ob die Bedingungen erfüllt sind
                        For Each oobj As OOCConfig.OOCConfigData.OOCObject In OOCConfigData.OOCObjectColl
                            If Not oobj.OOCDrawFuncColl Is Nothing AndAlso oobj.OOCDrawFuncColl.Count > 0 Then
                                For Each dFunc As OOCConfig.OOCConfigData.OOCObjectDrawFunc In oobj.OOCDrawFuncColl
                                    ' Only draw functions of the DispRep chosen for the import
                                    ' take part; the others are skipped.
                                    If dFunc.OOCDispRep.Name = ImportDispRepName Then
                                        ' An exception while testing one draw function, for
                                        ' example a DBNull in EntIsIsland or a Nothing evaluation
                                        ' result, is ignored, and the next draw function is tried.
                                        Try
                                            Dim DrawFuncPropsA As OOCConfig.OOCConfigData.OOCObjectDrawFuncPropA = dFunc.OOCDrawFuncPropsA
                                            ' A draw function with an empty ShpIn_ObjectIdEval
                                            ' never matches.
                                            If Not DrawFuncPropsA.ShpIn_ObjectIdEval Is Nothing AndAlso DrawFuncPropsA.ShpIn_ObjectIdEval.Length > 0 Then
                                                'check Shape-Namen stimmt überein
                                                'check Eval des Express-Statements 
                                                If isShapeFileNameOK(row("ShapeName").ToString, DrawFuncPropsA.ShpExchange_ShapeFileName) Then
                                                    ' Example: the formula "<<TYPE>> = 'ROAD'" with TYPE
                                                    ' = "ROAD" in the row becomes "'ROAD' = 'ROAD'".
                                                    Dim ExpressStrEvaluated As String = FormulaReplaceVariables(row, DrawFuncPropsA.ShpIn_ObjectIdEval)
                                                    'Evaluierung gestartet
                                                    Dim bool As Object = Nothing
                                                    ' The literal result "ALL" matches every row without
                                                    ' evaluation. The comparison is exact and
                                                    ' case-sensitive, so "all" or " ALL" goes to
                                                    ' FormulaEval.
                                                    If ExpressStrEvaluated = "ALL" Then
                                                        bool = True
                                                    Else
                                                        ' The expression is wrapped in parentheses before
                                                        ' evaluation. FormulaEval does not throw on a bad
                                                        ' formula; it returns an error text instead.
                                                        bool = FormulaEval("(" & ExpressStrEvaluated & ")", ShpImportEvalMode)
                                                    End If
                                                    Dim boolVal As Boolean = False
                                                    ' A Boolean result turns into "True" or "False" and
                                                    ' parses. The error texts from FormulaEval do not
                                                    ' parse, so they lead to the "Fehler in
                                                    ' Formelauswertung" message and the row stays
                                                    ' unmatched for this draw function.
                                                    If Boolean.TryParse(bool.ToString, boolVal) Then
                                                        If boolVal Then
                                                            ' Island rows get the theme's DefaultObjectVID
                                                            ' instead of the draw function's object ID, but the
                                                            ' draw function ID is recorded either way.
                                                            If Not CBool(row.Item("EntIsIsland")) Then
                                                                row.Item("OOCObjectID") = dFunc.OOCObject.ID
                                                            Else
                                                                row.Item("OOCObjectID") = oobj.OOCTheme.DefaultObjectVID
                                                            End If


                                                            row.Item("OOCDrawFuncID") = dFunc.ID
                                                            ' This leaves only the draw-function loop; the test
                                                            ' after the loop decides whether the object loop
                                                            ' stops too.
                                                            Exit For
                                                        End If
                                                    Else
                                                        TORTERIOMessaging.MessageAdd2("Fehler in Formelauswertung: '" & ExpressStrEvaluated & "'")
                                                    End If
                                                End If
                                            End If
                                        Catch ex As Exception

                                        End Try
                                    End If
                                Next
                                ' The search over the objects ends at the first one whose draw
                                ' function matched with both IDs positive.
                                If CInt(row.Item("OOCObjectID")) > 0 AndAlso CInt(row.Item("OOCDrawFuncID")) > 0 Then
                                    ' Because a match needs both IDs above zero, an island whose
                                    ' theme DefaultObjectVID is zero or less keeps the search
                                    ' going, and a later matching object overwrites the row's IDs.
                                    Exit For
                                End If
                            End If
                        Next
                        'nicht zugeordnete Shape-Elemente werden auf den Fehler-Layer gelegt
                        If CInt(row.Item("OOCObjectID")) = -1 OrElse CInt(row.Item("OOCDrawFuncID")) = -1 Then
                            ' Only IDs still at -1 send the entity to the error layer, so a row
                            ' holding a zero or other non-negative ID from a match stays where it
                            ' is. The entity is found through the handle string stored in the row.
                            Dim errEntId As ObjectId = getObjectIDByHandle(AcadDoc.Database, CStr(row.Item("EntHandle")))
                            ' The entity is opened for read; setEntToErrLayer upgrades it to
                            ' write. Passing TrAct makes that function reuse this transaction and
                            ' leave the commit to this method.
                            Dim errEnt As Entity = TrAct.GetObject(errEntId, OpenMode.ForRead)
                            If Not errEnt Is Nothing Then
                                ExChangeMain.setEntToErrLayer(TrAct, AcadDoc, errEnt, ErrLayerSuffix)
                            End If

                        End If
                    Next
                Next
                ' This single commit applies all error-layer moves and any layers created for
                ' them.
                TrAct.Commit()
                res = True
            Else
                TORTERIOMessaging.MessageAdd2("Keine Elemente für Auswertung übergeben")
                res = False
            End If

        Catch ex As Exception
            TORTERIOMessaging.MessageAdd2("Auswertung Geometrie zu Objektdaten fehlgeschlagen", ex)
            res = False
        Finally

            ' Disposing after Commit ends the transaction; disposing without Commit, after an
            ' exception, discards its changes.
            If Not TrAct Is Nothing Then
                TrAct.Dispose()
                TrAct = Nothing
            End If
        End Try
        Return res
    End Function

    ''' <summary>
    ''' prüfft OOObjects SHP darin enhaltene DispRep 
    ''' </summary>
    ''' <param name="EntShapeName">Shapename der zu prüfenden Entity</param>
    ''' <param name="ConfigShapeName">Shapename, wie er in der OOCONfiguration angegeben wurde</param>
    ''' <returns>True, wenn die Konfiguration für das Shape geeignet ist, False wenn nicht</returns>
    ''' <remarks></remarks>
    Private Shared Function isShapeFileNameOK(ByVal EntShapeName As String, _
                                                       ByVal ConfigShapeName As String) As Boolean
        ' An empty or Nothing entity shape name gives False, even when the configuration names no
        ' shape.
        Dim res As Boolean = False
        If Not EntShapeName Is Nothing AndAlso EntShapeName.Length > 0 Then
            'prüfen, was in der Config eingetragen ist
            Dim EntShapeStr As String = EntShapeName.ToUpper
            ' Both names are upper-cased and given a ".SHP" extension before comparing, so "roads"
            ' and "ROADS.SHP" count as equal.
            If Not EntShapeStr.EndsWith(".SHP") Then EntShapeStr &= ".SHP"
            ' An empty configured name accepts every shape.
            If ConfigShapeName Is Nothing OrElse ConfigShapeName.Length = 0 Then
                res = True 'kein Shapename in der Config eingetragen
            Else
                Dim ConfigStr As String = ConfigShapeName.ToUpper
                If Not ConfigStr.EndsWith(".SHP") Then ConfigStr &= ".SHP"
                'Wildcard-Überprüfung:
                If ConfigStr.IndexOfAny(New Char() {"?"c, "*"c}) >= 0 Then
                    ' Example: entity "roads" and config "Road*" become "ROADS.SHP" Like
                    ' "ROAD*.SHP", which is True. Only ? and * select this branch; a name that
                    ' contains only other Like pattern characters such as # or [ is compared as
                    ' plain text.
                    res = EntShapeStr Like ConfigStr
                Else
                    'einfacher Textvergleich wenn keine Wildcards in der Config eingetragen sind:
                    res = EntShapeStr = ConfigStr
                End If
            End If
        End If
        Return res
    End Function

    ''' <summary>
    ''' setzt eine in Acad existierende Element bei einen Import, der nicht eindeutig auswertbar war,
    ''' auf einen, in der Config für defekte Elemente angegebenen Layer
    ''' Layer wird (neu) angelegt, wenn notwendig
    ''' </summary>
    ''' <param name="TrAct">offene Transaktion</param>
    ''' <param name="AcadDoc">Acad-Document</param>
    ''' <param name="Ent">zu vedschiebendes Element</param>
    ''' <param name="ErrLayerSuffix">Name des Errorlayers (aus der Config)</param>
    ''' <returns>true: alles O.K.</returns>
    ''' <remarks></remarks>
    Public Shared Function setEntToErrLayer(ByRef TrAct As Transaction, _
                                            ByRef AcadDoc As Document, _
                                            ByRef Ent As Entity, _
                                            ByVal ErrLayerSuffix As String _
                                                    ) As Boolean
        ' Returns True once the layer has been assigned; failures are reported through a message
        ' and give False.
        Dim res As Boolean = False
        Dim TrActLocal As Transaction = Nothing
        Try
            ' The function works in the caller's transaction when one is given; otherwise it opens
            ' its own, and only that one is committed and disposed here.
            If TrAct Is Nothing Then
                TrActLocal = AcadDoc.Database.TransactionManager.StartTransaction
            Else
                TrActLocal = TrAct
            End If
            Dim Ret_ID_NewLayer As ObjectId = ObjectId.Null
            If Not ErrLayerSuffix Is Nothing AndAlso ErrLayerSuffix.Length > 0 Then
                ' The error layer is the entity's current layer name plus the suffix, for example
                ' "SHP_ROADS" with "_Err" gives "SHP_ROADS_Err"; without a suffix, "_Err" is used.
                Ret_ID_NewLayer = createLayer(TrActLocal, AcadDoc.Database, Ent.Layer & ErrLayerSuffix)
            Else
                Ret_ID_NewLayer = createLayer(TrActLocal, AcadDoc.Database, Ent.Layer & "_Err")
            End If
            ' The entity must already be open in a transaction; UpgradeOpen switches it to write
            ' so that LayerId can be set.
            If Not Ent.IsWriteEnabled Then Ent.UpgradeOpen()
            Ent.LayerId = Ret_ID_NewLayer
            res = True
        Catch ex As Exception
            TORTERIOMessaging.MessageAdd2("Element konnte nicht auf ImportErrLayer gelegt werden")
        Finally
            ' For a local transaction the Commit runs in Finally, so a layer created before a
            ' failure is still committed.
            If TrAct Is Nothing Then
                If Not TrActLocal Is Nothing Then
                    TrActLocal.Commit()
                    TrActLocal.Dispose()
                    TrActLocal = Nothing
                End If
            End If
        End Try
        Return res
    End Function

    ''' <summary>
    ''' setzt eine in Acad importierte Geometrie auf den bei Import angelegten Import-Layer
    ''' </summary>
    ''' <param name="TrAct">Transaktion</param>
    ''' <param name="AcadDoc">Document</param>
    ''' <param name="Ent">Element</param>
    ''' <param name="ShpName">ShapeName (ohne Extension)</param>
    ''' <returns>true: update erfolgreich, false: Fehler</returns>
    ''' <remarks></remarks>
    Public Shared Function setEntToShpImportLayer(ByRef TrAct As Transaction, _
                                        ByRef AcadDoc As Document, _
                                        ByRef Ent As Entity, _
                                        ByVal ShpName As String _
                                        ) As Boolean
        ' Unlike setEntToErrLayer, this function needs an open transaction from the caller and
        ' never commits.
        Dim res As Boolean = False
        Try
            Dim Ret_ID_NewLayer As ObjectId = ObjectId.Null
            ' The layer is the settings prefix plus ShpName, for example "SHP_" and "ROADS" give
            ' "SHP_ROADS"; an empty name gives "SHP_noShpName".
            If Not ShpName Is Nothing AndAlso ShpName.Length > 0 Then
                Ret_ID_NewLayer = createLayer(TrAct, AcadDoc.Database, My.Settings.LayerNamePrefix & ShpName)
            Else
                Ret_ID_NewLayer = createLayer(TrAct, AcadDoc.Database, My.Settings.LayerNamePrefix & "noShpName")
            End If
            If Not Ent.IsWriteEnabled Then Ent.UpgradeOpen()
            Ent.LayerId = Ret_ID_NewLayer
            res = True
        Catch ex As Exception
            TORTERIOMessaging.MessageAdd2("Element konnte nicht auf ImportLayer gelegt werden")
        End Try
        Return res
    End Function

    ''' <summary>
    ''' Alle Variable in der Art <<variablenname>> aus dem Format-String durch die Werte aus DSRow ersetzen
    ''' </summary>
    ''' <param name="DSRow">DataRow, deren Feldwerte eingesetzt werden sollen</param>
    ''' <param name="FormulaStr">Formel-String, der die Variable in der Art << ... >> enthält</param>
    ''' <returns>Formel-String mit eingesetzten Variablen-Werten</returns>
    ''' <remarks></remarks>
    Public Shared Function FormulaReplaceVariables(ByRef DSRow As DataRow, _
                                                         ByVal FormulaStr As String) As String
        'Variablen ersetzen
        Dim RetStr As String = FormulaStr
        ' Every column of the row's table is tried as a placeholder; placeholder and formula are
        ' both compared upper-cased, so "<<type>>" also matches column "TYPE".
        For Each DSCol As DataColumn In DSRow.Table.Columns
            Dim VariableStr As String = "<<" & DSCol.ColumnName.ToUpper() & ">>"
            Dim FoundPos As Integer = 0
            Dim replStr As String = ""
            ' The loop replaces every occurrence of this column's placeholder. Each pass searches
            ' the rebuilt string from the start.
            While True
                Dim startPos As Integer = RetStr.ToUpper.IndexOf(VariableStr)
                If startPos >= 0 Then
                    ' startPos is 0-based and Mid is 1-based, so FoundPos points just past the
                    ' placeholder. For "A <<X>> B", startPos is 2 and the placeholder length is 5,
                    ' so FoundPos is 8, Left gives "A " and Mid gives " B".
                    FoundPos = startPos + VariableStr.Length + 1
                    ' Double values are inserted unquoted, with a decimal comma turned into a
                    ' point: 1,5 under a German culture becomes "1.5". A DBNull gives an empty
                    ' string.
                    If DSCol.DataType.Equals(GetType(Double)) Then
                        replStr = Replace(DSRow(DSCol.ColumnName).ToString, ",", ".")
                    Else
                        ' Other values are trimmed, and whitespace-only values become empty before
                        ' quoting.
                        replStr = DSRow(DSCol.ColumnName).ToString().Trim
                        If String.IsNullOrEmpty(replStr.Replace(" ", "")) Then
                            replStr = ""
                        End If
                        ' The text before the placeholder decides whether the value is already
                        ' inside a quoted literal, which changes how FormulaLiteralValue quotes
                        ' it.
                        replStr = FormulaLiteralValue(Left(RetStr, startPos), replStr)
                    End If
                    RetStr = Left(RetStr, startPos) & replStr & Mid(RetStr, FoundPos)
                Else
                    Exit While
                End If
            End While
        Next
        Return RetStr
    End Function

    ''' <summary>
    ''' bereitet einen Feldwert für das Einsetzen in den Formel-String auf:
    ''' innerhalb eines Text-Literals werden Anführungszeichen verdoppelt, außerhalb werden nur Zahlen/Wahrheitswerte
    ''' direkt eingesetzt, alle anderen Werte als Text-Literal
    ''' </summary>
    ''' <param name="FormulaPart">Formel-String vor der Einfügeposition</param>
    ''' <param name="Value">Feldwert</param>
    ''' <returns>einzusetzender Text</returns>
    Private Shared Function FormulaLiteralValue(ByVal FormulaPart As String, ByVal Value As String) As String
        ' Single and double quotes are counted together; an odd count before the placeholder means
        ' it sits inside an open literal. Example: in "NAME = '<<NAME>>'" the prefix "NAME = '"
        ' has one quote.
        Dim QuoteCnt As Integer = 0
        For Each c As Char In FormulaPart
            If c = "'"c OrElse c = """"c Then QuoteCnt += 1
        Next
        Dim sb As New System.Text.StringBuilder
        For Each c As Char In Value
            ' Line and paragraph break characters become spaces, so the inserted value stays on
            ' one formula line.
            Select Case AscW(c)
                Case &HA, &HD, &H85, &H2028, &H2029
                    sb.Append(" "c)
                ' An apostrophe is doubled: O'Brien becomes O''Brien. FormulaEval later turns
                ' every apostrophe into a double quote, so the pair ends up as a doubled double
                ' quote inside a double-quoted literal.
                Case &H27
                    sb.Append("''")
                ' Straight, typographic and full-width double quotes each become two straight
                ' double quotes, matching the escape the apostrophes end up with after
                ' FormulaEval.
                Case &H22, &H201C, &H201D, &HFF02
                    sb.Append("""""")
                Case Else
                    sb.Append(c)
            End Select
        Next
        Dim Escaped As String = sb.ToString
        ' Inside an open literal, the escaped text is inserted without extra quotes, because the
        ' formula already supplies them.
        If QuoteCnt Mod 2 = 1 Then Return Escaped
        Dim num As Double
        Dim boolVal As Boolean
        ' Outside a literal, an empty value, an invariant-culture number or "True"/"False" is
        ' inserted raw. An empty value leaves nothing, so "<<X>> > 5" becomes " > 5".
        If Value.Length = 0 OrElse _
           Double.TryParse(Value, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, num) OrElse _
           Boolean.TryParse(Value, boolVal) Then
            Return Value
        End If
        ' Every other value becomes a quoted literal: ROAD turns into 'ROAD'.
        Return "'" & Escaped & "'"
    End Function

    ''' <summary>
    ''' Replaces every occurrence of Varname, ignoring case, with Value. The value is formatted in
    ''' the current culture, then a comma becomes a point: Varname "r" with 1.5 turns "R*2" into
    ''' "1.5*2". The name also matches inside longer words, so "R" would hit "AREA" too.
    ''' </summary>
    Public Shared Function FormulaReplace_Double(ByVal FormulaStr As String, ByVal Varname As String, ByVal Value As Double) As String
        Dim RetStr As String = FormulaStr
        While True
            Dim startPos As Integer = RetStr.ToUpper.IndexOf(Varname.ToUpper())
            If startPos >= 0 Then
                ' Mid(RetStr, 1, startPos) keeps the startPos characters before the match, and Mid
                ' from 1 + startPos + Varname.Length continues right after it.
                RetStr = Mid(RetStr, 1, startPos) & _
                    Value.ToString.Replace(",", ".") & _
                    Mid(RetStr, 1 + startPos + Varname.Length)
            Else
                Exit While
            End If
        End While
        Return RetStr
    End Function

    ''' <summary>
    ''' Every mode first turns each apostrophe into a double quote, so formulas can use
    ''' single-quoted literals: "('ROAD' = 'ROAD')" is evaluated as ("ROAD" = "ROAD"). Exceptions
    ''' are not thrown but returned as error text, so callers must check the result's type or
    ''' content.
    ''' </summary>
    Public Shared Function FormulaEval(ByVal FormulaStr As String, ByVal EvalMode As Integer) As Object
        Dim RetObj As Object = Nothing
        ' Modes 0 and 1 both call VBXEvaluate and differ only in the number in the error text.
        If EvalMode = 0 Then
            Try
                RetObj = VBXEvaluate(FormulaStr.Replace("'"c, """"c))
            Catch ex As Exception
                RetObj = "Error evaluating formula (1) '" & FormulaStr & "' (" & ex.Message & ")"
            End Try
        ElseIf EvalMode = 1 Then
            Try
                RetObj = VBXEvaluate(FormulaStr.Replace("'"c, """"c))
            Catch ex As Exception
                RetObj = "Error evaluating formula (2) '" & FormulaStr & "' (" & ex.Message & ")"
            End Try
        ElseIf EvalMode = 2 Then
            Try
                ' Mode 2 calls M_FormulaEvalVB.OOCFormulaEval instead of VBXEvaluate.
                RetObj = M_FormulaEvalVB.OOCFormulaEval(FormulaStr.Replace("'"c, """"c))
            Catch ex As Exception
                RetObj = "Error evaluating formula (3) '" & FormulaStr & "' (" & ex.Message & ")"
            End Try
        Else
            ' Any other mode returns this text, which evalGeomToOOCObject cannot parse as a
            ' Boolean and reports as a formula error.
            RetObj = "Error evaluating formula, invalid Mode (has to be 1 or 2)"
        End If
        Return RetObj
    End Function
    ''' <summary>
    ''' Calls myFinalize and discards any exception it raises, so callers never see an error from
    ''' this call.
    ''' </summary>
    Public Shared Sub FormulaEvalFinalize()
        Try
            myFinalize()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' My.Settings is Friend to this assembly; these read-only Shared properties let code outside
    ''' it read the same prefix, config-name and suffix values that this class uses.
    ''' </summary>
    Public Shared ReadOnly Property LayerNamePrefix() As String
        Get
            Return My.Settings.LayerNamePrefix
        End Get
    End Property

    Public Shared ReadOnly Property ODTableNamePrefix() As String
        Get
            Return My.Settings.ODTableNamePrefix
        End Get
    End Property

    Public Shared ReadOnly Property ImportConfigName() As String
        Get
            Return My.Settings.ImportConfigName
        End Get
    End Property

    Public Shared ReadOnly Property LayerNameSuffix_Err() As String
        Get
            Return My.Settings.LayerNameSuffix_Err
        End Get
    End Property


#End Region
    ''' <summary>
    ''' Holds one attribute field parsed from a ShpOut_AttributesEval item and writes it as one row
    ''' into a per-shapefile structure table.
    ''' </summary>
    Public Class FieldDef

        Public Sub New()
        End Sub
        Public FieldName As String = ""
        Public FieldType As String = ""
        ''' <summary>
        ''' createRef sets 255 when no length is given; an instance made with New keeps 0 until it
        ''' is set.
        ''' </summary>
        Public FieldLen As Integer
        ''' <summary>
        ''' createRef sets -1 when no order is given.
        ''' </summary>
        Public FieldOrder As Integer
        ''' <summary>
        ''' Parses "name[,type[,length[,order]]]". "STRASSE,String,40,2" gives STRASSE,
        ''' System.String, 40 and 2; "ANZ,Integer" gives System.Int32, 255 and -1. It returns
        ''' Nothing for empty input, an empty name, an unknown type, or a string length of zero or
        ''' less.
        ''' </summary>
        Public Shared Function createRef(ByVal ConfigStr As String) As FieldDef
            Dim retFieldDef As FieldDef = Nothing
            If Not ConfigStr Is Nothing AndAlso ConfigStr.Length > 0 Then
                Dim Wrk As String = ConfigStr
                ' A colon after the first character marks a suffix, and the text is cut with
                ' TORTERIO_StringPart index 0 before it is split on commas.
                If Wrk.IndexOf(":"c) > 0 Then Wrk = TORTERIOTools.TORTERIOString.TORTERIO_StringPart(ConfigStr, 0, ":")
                ' Val reads leading digits only: "40abc" gives 40 and "abc" gives 0, and a string
                ' field with 0 is then rejected.
                Dim FieldDefArr As String() = Split(Wrk, ",")
                If FieldDefArr.GetUpperBound(0) >= 0 AndAlso FieldDefArr(0).Trim.Length > 0 Then
                    retFieldDef = New FieldDef
                    retFieldDef.FieldName = FieldDefArr(0).Trim
                    If FieldDefArr.GetUpperBound(0) >= 1 Then
                        retFieldDef.FieldType = FieldDefArr(1).Trim
                    Else
                        retFieldDef.FieldType = "System.String"
                    End If
                    If FieldDefArr.GetUpperBound(0) >= 2 Then
                        retFieldDef.FieldLen = CInt(Val(FieldDefArr(2)))
                    Else
                        retFieldDef.FieldLen = 255
                    End If
                    If FieldDefArr.GetUpperBound(0) >= 3 Then
                        retFieldDef.FieldOrder = CInt(Val(FieldDefArr(3)))
                    Else
                        retFieldDef.FieldOrder = -1
                    End If
                    'Check:
                    If retFieldDef.FieldType.IndexOf("."c) < 0 Then
                        retFieldDef.FieldType = "System." & retFieldDef.FieldType
                    End If
                    If retFieldDef.FieldType.ToUpper = "SYSTEM.INTEGER" Then
                        retFieldDef.FieldType = "System.Int32"
                    End If
                    ' Type.GetType with throwOnError False and ignoreCase True returns Nothing for
                    ' unknown names instead of throwing. A name without an assembly resolves only
                    ' from mscorlib or the calling assembly.
                    If System.Type.GetType(retFieldDef.FieldType, False, True) Is Nothing Then
                        retFieldDef = Nothing
                    End If
                    If Not retFieldDef Is Nothing Then
                        If retFieldDef.FieldType.ToUpper = "SYSTEM.STRING" Then
                            If retFieldDef.FieldLen <= 0 Then
                                retFieldDef = Nothing
                            End If
                        End If
                    End If
                End If
            End If
            Return retFieldDef
        End Function

        ''' <summary>
        ''' Returns the structure table of a shapefile, named prefix plus upper-cased shape name
        ''' (for example "EXP_" and "roads.shp" give "EXP_ROADS.SHP"), and creates it on first use.
        ''' Definitions of several draw functions for the same file therefore share one table.
        ''' </summary>
        Public Function createDSTabDef(ByRef DS As DataSet, _
                                       ByVal ShapeName As String, _
                                       ByVal ShpNamePrefix As String, _
                                       ByVal DbFieldNames() As String _
                                       ) As DataTable
            Dim retDataTable As DataTable = Nothing
            If Not DS Is Nothing Then
                If Not ShpNamePrefix & ShapeName Is Nothing AndAlso _
                   ShapeName.Length > 0 Then
                    ' Tables created earlier by another FieldDef for the same shapefile are
                    ' reused, so fields add up in one table.
                    If DS.Tables.Contains(ShpNamePrefix & ShapeName.ToUpper) Then
                        retDataTable = DS.Tables(ShpNamePrefix & ShapeName.ToUpper)
                    Else
                        Dim tabElement As New DataTable(ShpNamePrefix & ShapeName.ToUpper)
                        Try
                            ' DbFieldNames needs at least four names, used as columns for field
                            ' name, type, length and order; with fewer, the index error is caught
                            ' and Nothing is returned.
                            tabElement.Columns.Add(New DataColumn(DbFieldNames(0), GetType(String), ""))
                            tabElement.Columns.Add(New DataColumn(DbFieldNames(1), GetType(String), ""))
                            tabElement.Columns.Add(New DataColumn(DbFieldNames(2), GetType(Integer)))
                            tabElement.Columns.Add(New DataColumn(DbFieldNames(3), GetType(Integer), ""))
                            ' The field-name column is the primary key, which createDSFieldDef
                            ' needs for Rows.Contains.
                            tabElement.PrimaryKey = New DataColumn() {tabElement.Columns(0)}
                            DS.Tables.Add(tabElement)
                            'tabelle muss da sein, also holen
                            retDataTable = tabElement
                        Catch ex As Exception
                            TORTERIOMessaging.MessageAdd2("Fehler ShapeExport/Tabelle für Shape '" & ShapeName & "' erzeugen", ex)
                            retDataTable = Nothing
                        End Try
                    End If
                End If
            End If
            Return retDataTable
        End Function

        ''' <summary>
        ''' Adds this field as a row of upper-cased name and type, length and order, unless the name
        ''' is already there, so the first definition of a field name wins. A duplicate still
        ''' returns True; only an exception, such as a table without a primary key, returns False.
        ''' </summary>
        Public Function createDSFieldDef(ByRef Table As DataTable) As Boolean
            Dim res As Boolean = False
            If Not Table Is Nothing Then
                Try
                    If Not Table.Rows.Contains(FieldName.ToUpper) Then
                        Table.Rows.Add(FieldName.ToUpper, FieldType.ToUpper, FieldLen, FieldOrder)
                    End If
                    res = True
                Catch ex As Exception

                End Try
            End If
            Return res
        End Function

    End Class
    ''' <summary>
    ''' es gibt viele Möglichkeiten bei der Shape-Aufbereitung, die nur manuell manipuliert/eingegeben werden können
    ''' der Vorteil dieser LOB-Version ist, dass dieser Code eigentlich nur einmal in ExChangeMain steht
    ''' </summary>
    ''' <param name="OOCObjects">die OOC-Objects (precise), in denen die DispRep existiert</param>
    ''' <param name="DispRep">die DispRep, in der die Felder definiert sind</param>
    ''' <param name="RetManualInputValues">Return-TypeDescriptor, in dem alle Formeln stehen, die manuell auszufüllen sind</param>
    ''' <returns>true: alles O.K., false: Fehler, RetFelder nicht definiert</returns>
    ''' <remarks></remarks>
    Public Shared Function getManualInputAttributDefinitions(ByRef OOCObjects As Collection, _
                                                ByRef DispRep As OOCConfig.OOCConfigData.OOCDispRep, _
                                                    ByRef RetManualInputValues As TORTERIOTools.TORTERIOTypeDescriptor.TORTERIOTypeDesc _
                                                ) As Boolean
        ' Stays True unless a field item fails to parse. Empty input returns True and leaves
        ' RetManualInputValues unchanged, which may still be Nothing.
        Dim res As Boolean = True
        If Not OOCObjects Is Nothing AndAlso OOCObjects.Count > 0 AndAlso Not DispRep Is Nothing Then
            For Each oobj As OOCConfig.OOCConfigData.OOCObject In OOCObjects
                If Not oobj.OOCDrawFuncColl Is Nothing AndAlso oobj.OOCDrawFuncColl.Count > 0 Then
                    For Each dFunc As OOCConfig.OOCConfigData.OOCObjectDrawFunc In oobj.OOCDrawFuncColl
                        ' Only draw functions of the given DispRep that name a shapefile and have
                        ' ShpOut_AttributesEval are looked at.
                        If dFunc.OOCDispRep.Name = DispRep.Name Then
                            If Not dFunc.OOCDrawFuncPropsA.ShpExchange_ShapeFileName Is Nothing AndAlso dFunc.OOCDrawFuncPropsA.ShpExchange_ShapeFileName.Length > 0 Then
                                If Not dFunc.OOCDrawFuncPropsA.ShpOut_AttributesEval Is Nothing AndAlso dFunc.OOCDrawFuncPropsA.ShpOut_AttributesEval.Length > 0 Then
                                    Try
                                        ' This Contains test is case-sensitive, while the per-item
                                        ' test below ignores case, so a definition written as
                                        ' "<<oocmanualinput>>" only is skipped here.
                                        If dFunc.OOCDrawFuncPropsA.ShpOut_AttributesEval.Contains("<<OOCManualInput>>") Then
                                            ' Items are separated by "|||":
                                            ' "STRASSE,String,40|||BEM,String,80<<OOCManualInput>>"
                                            ' gives two items, and only the second is marked for
                                            ' manual input.
                                            Dim Fields As String() = Split(dFunc.OOCDrawFuncPropsA.ShpOut_AttributesEval, "|||")
                                            If Not Fields Is Nothing AndAlso Fields.GetUpperBound(0) >= 0 Then
                                                For Each FieldItem As String In Fields
                                                    ' Every item is parsed, also unmarked ones, so a bad
                                                    ' unmarked item also produces the
                                                    ' "Definitionsfehler(2)" message and a False result.
                                                    Dim f As ExChangeMain.FieldDef = ExChangeMain.FieldDef.createRef(FieldItem)
                                                    If Not f Is Nothing Then
                                                        If FieldItem.ToUpper.IndexOf("<<OOCManualInput>>".ToUpper) >= 0 Then
                                                            If RetManualInputValues Is Nothing Then
                                                                RetManualInputValues = New TORTERIOTypeDescriptor.TORTERIOTypeDesc
                                                            End If
                                                            ' The descriptor is created on the first marked
                                                            ' field. The field name serves as property name and
                                                            ' display text, and the property is grouped under
                                                            ' "Globale Werte".
                                                            RetManualInputValues.AddProperty(f.FieldName, f.FieldName, System.Type.GetType(f.FieldType, False, True), f.FieldName, Nothing, "Globale Werte")
                                                        End If
                                                    Else
                                                        TORTERIOMessaging.MessageAdd2("Definitionsfehler(2) für ShapeExport bei: '" & oobj.Name & "' DispRep: '" & dFunc.OOCDispRep.Name & "', ShpOut_AttributesEval: '" & dFunc.OOCDrawFuncPropsA.ShpOut_AttributesEval)
                                                        res = False
                                                    End If
                                                Next
                                            End If
                                        End If
                                    Catch ex As Exception
                                        TORTERIOMessaging.MessageAdd2("Definitionsfehler(1) für ShapeExport bei: '" & oobj.Name & "' DispRep: '" & dFunc.OOCDispRep.Name & "', ShpOut_AttributesEval: '" & dFunc.OOCDrawFuncPropsA.ShpOut_AttributesEval)
                                        res = False
                                    End Try
                                End If
                            End If
                        End If
                    Next
                End If
            Next
        End If
        Return res
    End Function

    ''' <summary>
    ''' es gibt viele Möglichkeiten bei der Shape-Aufbereitung, die api in einem Be-/Funktionsaufruf vereint werden
    ''' der Vorteil: es wird der dafür notwendige Code immer nur einmal gepflegt --> hier
    ''' </summary>
    ''' <param name="StructureDS">return: DataSet mit allen relevanten Definitions-/Formel-Daten</param>
    ''' <param name="OOCObjects">die OOC-Objects (precise), in denen die DispRep existiert</param>
    ''' <param name="DispRep">die DispRep, in der die Felder definiert sind</param>
    ''' <param name="ShpNamePrefix">Ergänzung vor dem Namen (für das kommde DataTable-Objekt</param>
    ''' <param name="DbFieldNames">Liste mit Batch-Definitionen, die später als Spaltennamen verwendet werden</param>
    ''' <param name="EscapeOnErr">soll die Funktion bei Fehlern abgebrochen werden (fehlerhafte Konfiguration?)</param>
    ''' <param name="RetManualInputValues">Return-TypeDescriptor, in dem alle Formeln stehen, die manuell auszufüllen sind</param>
    ''' <returns>true: alles O.K., false: Fehler, RetFelder nicht definiert</returns>
    ''' <remarks></remarks>
    Public Shared Function prepareOutputDataTables(ByRef StructureDS As DataSet, _
                                                   ByRef OOCObjects As Collection, _
                                                   ByRef DispRep As OOCConfig.OOCConfigData.OOCDispRep, _
                                                   ByVal ShpNamePrefix As String, _
                                                   ByVal DbFieldNames() As String, _
                                                   ByVal EscapeOnErr As Boolean, _
                                                    ByRef RetManualInputValues As TORTERIOTools.TORTERIOTypeDescriptor.TORTERIOTypeDesc _
                                                ) As Boolean
        ' StructureDS must be a DataSet and not Nothing: the final table check reads it directly.
        ' The result is False after any definition error or when no table was created.
        Dim res As Boolean = True
        If Not OOCObjects Is Nothing AndAlso OOCObjects.Count > 0 AndAlso Not DispRep Is Nothing Then
            For Each oobj As OOCConfig.OOCConfigData.OOCObject In OOCObjects
                If Not oobj.OOCDrawFuncColl Is Nothing AndAlso oobj.OOCDrawFuncColl.Count > 0 Then
                    For Each dFunc As OOCConfig.OOCConfigData.OOCObjectDrawFunc In oobj.OOCDrawFuncColl
                        If dFunc.OOCDispRep.Name = DispRep.Name Then
                            If Not dFunc.OOCDrawFuncPropsA.ShpExchange_ShapeFileName Is Nothing AndAlso dFunc.OOCDrawFuncPropsA.ShpExchange_ShapeFileName.Length > 0 Then
                                If Not dFunc.OOCDrawFuncPropsA.ShpOut_AttributesEval Is Nothing AndAlso dFunc.OOCDrawFuncPropsA.ShpOut_AttributesEval.Length > 0 Then
                                    Try
                                        Dim Fields As String() = Split(dFunc.OOCDrawFuncPropsA.ShpOut_AttributesEval, "|||")
                                        If Not Fields Is Nothing AndAlso Fields.GetUpperBound(0) >= 0 Then
                                            For Each FieldItem As String In Fields
                                                Dim f As ExChangeMain.FieldDef = ExChangeMain.FieldDef.createRef(FieldItem)
                                                If Not f Is Nothing Then
                                                    ' One table per shapefile name, shared by every draw
                                                    ' function that names the same file; each valid
                                                    ' field adds one row unless its name is already
                                                    ' present.
                                                    Dim fieldTab As System.Data.DataTable = f.createDSTabDef(StructureDS, dFunc.OOCDrawFuncPropsA.ShpExchange_ShapeFileName, ShpNamePrefix, DbFieldNames)
                                                    If Not fieldTab Is Nothing AndAlso f.createDSFieldDef(fieldTab) Then
                                                        If FieldItem.ToUpper.IndexOf("<<OOCManualInput>>".ToUpper) >= 0 Then
                                                            If RetManualInputValues Is Nothing Then
                                                                RetManualInputValues = New TORTERIOTypeDescriptor.TORTERIOTypeDesc
                                                            End If
                                                            RetManualInputValues.AddProperty(f.FieldName, f.FieldName, System.Type.GetType(f.FieldType, False, True), f.FieldName, Nothing, "Globale Werte")
                                                        End If
                                                    Else
                                                        TORTERIOMessaging.MessageAdd2("Definitionsfehler(3) für ShapeExport bei: '" & oobj.Name & "' DispRep: '" & dFunc.OOCDispRep.Name & "', ShpOut_AttributesEval: '" & dFunc.OOCDrawFuncPropsA.ShpOut_AttributesEval)
                                                        res = False
                                                        ' With EscapeOnErr this leaves only the field loop;
                                                        ' the remaining draw functions of the same object
                                                        ' are still processed before the object loop stops.
                                                        If EscapeOnErr Then Exit For
                                                    End If
                                                Else
                                                    TORTERIOMessaging.MessageAdd2("Definitionsfehler(2) für ShapeExport bei: '" & oobj.Name & "' DispRep: '" & dFunc.OOCDispRep.Name & "', ShpOut_AttributesEval: '" & dFunc.OOCDrawFuncPropsA.ShpOut_AttributesEval)
                                                    res = False
                                                    ' A field item that FieldDef.createRef rejects is
                                                    ' reported as error (2), and processing continues
                                                    ' with the next item unless EscapeOnErr is set.
                                                    If EscapeOnErr Then Exit For
                                                End If
                                            Next
                                        End If
                                    Catch ex As Exception
                                        TORTERIOMessaging.MessageAdd2("Definitionsfehler(1) für ShapeExport bei: '" & oobj.Name & "' DispRep: '" & dFunc.OOCDispRep.Name & "', ShpOut_AttributesEval: '" & dFunc.OOCDrawFuncPropsA.ShpOut_AttributesEval)
                                        res = False
                                        ' Inside the Catch, this Exit For leaves the draw-function
                                        ' loop, because the Try encloses the field loop.
                                        If EscapeOnErr Then Exit For
                                    End Try
                                End If
                            End If
                        End If
                    Next
                    ' With EscapeOnErr, processing stops after the object where the first error
                    ' occurred; without it, every object is processed and each error gets its own
                    ' message.
                    If Not res AndAlso EscapeOnErr Then Exit For
                End If
            Next
        End If
        ' Returns False even without parse errors when no draw function of the DispRep produced a
        ' structure table.
        If StructureDS.Tables Is Nothing OrElse StructureDS.Tables.Count < 1 Then
            TORTERIOMessaging.MessageAdd2("keine Definitionen für Export in Konfig (es ist zwar eine DispRep für Export vorhanden, aber es gibt zu keinem OOC-Objekt die Einstellung, wie es wohin zu exportieren ist)")
            res = False
        End If
        Return res
    End Function
End Class 'ExChangeMain
