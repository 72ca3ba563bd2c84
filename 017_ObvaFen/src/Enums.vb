''' <summary>
''' Velvotro's enums under the short name the client's files use: the bare name Enums would
''' otherwise find the Enums namespace of the XML parser before any import.
''' </summary>
Friend Class Enums
    Inherits Velvotro.Enums
End Class

''' <summary>
''' The toolbar's actions: each is the function number LocalAction takes for it.
''' </summary>
Public Enum enmDoActions
    DoCreate = Velvotro.Enums.enmVelvotroFunctions.lfNew
    DoConnect = Velvotro.Enums.enmVelvotroFunctions.lfConnect
    DoDisconnect = Velvotro.Enums.enmVelvotroFunctions.lfDisconnect
    ' OPEN (Åben) opens the item's form, as an entity's default action does.
    DoPrepare = Velvotro.Enums.enmVelvotroFunctions.lfProperties
    DoSave = Velvotro.Enums.enmVelvotroFunctions.lfSave
    DoCloseItem = Velvotro.Enums.enmVelvotroFunctions.lfCloseWindow
    DoPrevious = Velvotro.Enums.enmVelvotroFunctions.lfGoBack
    DoNext = Velvotro.Enums.enmVelvotroFunctions.lfGoForward
    DoUndo = Velvotro.Enums.enmVelvotroFunctions.lfUndo
    DoPrint = Velvotro.Enums.enmVelvotroFunctions.lfPrint
    DoImport = Velvotro.Enums.enmVelvotroFunctions.lfImport
    DoFind = Velvotro.Enums.enmVelvotroFunctions.lfSearch
    DoClipboardCopy = Velvotro.Enums.enmVelvotroFunctions.lfCopy
    DoClone = Velvotro.Enums.enmVelvotroFunctions.lfDuplicate
    DoClipboardPaste = Velvotro.Enums.enmVelvotroFunctions.lfPaste
    DoDelete = Velvotro.Enums.enmVelvotroFunctions.lfDelete
    DoHelp = Velvotro.Enums.enmVelvotroFunctions.lfShowHelpContents
    DoCopyTo = Velvotro.Enums.enmVelvotroFunctions.lfCopyToTarget
    DoCurrentProperties = Velvotro.Enums.enmVelvotroFunctions.lfProperties
    DoWord = Velvotro.Enums.enmVelvotroFunctions.lfShowWord
End Enum
