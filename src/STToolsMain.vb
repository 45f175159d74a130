''' <summary>
''' Lists the names in history.sav under the working directory and deletes the files of the checked
''' names. Load reads the history through ExtractFile into the shared AllItemsInFile array. Delete
''' removes each matching file under sav\ plus the bitmaps flagged in that name's _fie.sav, blanks
''' the names in AllItemsInFile, rewrites history.sav with RefreshFile and reloads the list. In both
''' handlers, an ArgumentNullException from UBound on an unset array means there is nothing to list.
''' </summary>
Public Class STToolsMain

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Public ExecPath As String
    Public FieFile() As String
    Public SelectedItemInListBox
    Public FilesListing() As String = {}
    Public SelectedItems() As String
    Public PosInHistoryFile As Integer

    <STAThread()> _
    Shared Sub Main()
        Application.Run(New STToolsMain)
    End Sub

    ''' <summary>
    ''' Uses End, which stops the whole process at once rather than just closing the form.
    ''' </summary>
    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        End
    End Sub

    Private Sub STToolsMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The working directory, not necessarily the executable's folder, is the root for both
        ' history.sav and the sav folder.
        ExecPath = Environment.CurrentDirectory
        ' Without history.sav, AllItemsInFile stays Nothing and the list stays empty.
        If Dir(ExecPath & "\history.sav") <> "" Then ExtractFile(ExecPath & "\history.sav", AllItemsInFile)
        Try
            PosInHistoryFile = 0
            While (PosInHistoryFile <= UBound(AllItemsInFile))
                LstSauvegarde.Items.Add(AllItemsInFile(PosInHistoryFile))
                ' An empty history line clears everything listed so far and disables Delete; later
                ' lines are still added after the clear.
                If AllItemsInFile(PosInHistoryFile) = "" Then
                    LstSauvegarde.Items.Clear()
                    BtnDelete.Enabled = False
                End If
                PosInHistoryFile += 1

            End While
        Catch exAN As ArgumentNullException 'All Items in file is empty, so there is no item to list
            BtnDelete.Enabled = False
        End Try
    End Sub

    Private Sub LstSauvegarde_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub BtnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDelete.Click
        Dim SearchFileName As String
        Dim ExtractFieFileName As String
        Dim SavFolder As String
        Dim PosInFile As Integer
        Dim PosInFieFile As Integer
        Dim NameStart As Integer
        Dim FileStart As Integer
        Dim Counter As Integer
        Dim PosInArray As Integer

        ' Sizes SelectedItems to the checked count; with nothing checked it keeps the previous
        ' selection, or stays Nothing so that UBound below throws into the Catch.
        If (LstSauvegarde.CheckedItems.Count <> 0) Then
            For Counter = 0 To (LstSauvegarde.CheckedItems.Count - 1)
                ReDim Preserve SelectedItems(Counter)
                SelectedItems(Counter) = LstSauvegarde.CheckedItems(Counter).ToString

            Next
        End If

        ' Only ArgumentNullException is caught, so an error from Kill or from reading a file
        ' propagates out of the handler.
        Try
            For PosInArray = 0 To UBound(SelectedItems)
                ' Dir with a pattern starts an enumeration that each Dir() call continues; the Dir
                ' call for the _fie file must stay after this loop because it would restart the
                ' enumeration.
                SearchFileName = Dir(ExecPath & "\sav\*.sav")
                ' FilesListing is reused for each name: writing restarts at index 0 and each ReDim
                ' Preserve trims it to what has been written, but a name with no matches leaves
                ' the previous name's list in place.
                PosInFile = 0
                While SearchFileName <> ""
                    ' This is a case-insensitive match of the name followed by "." or "_", so item
                    ' "farm" selects both "Farm.sav" and "Farm_fie.sav", but not "Farmland.sav".
                    If InStr(LCase(SearchFileName), LCase(SelectedItems(PosInArray)) & ".") = 1 Or InStr(LCase(SearchFileName), LCase(SelectedItems(PosInArray)) & "_") = 1 Then
                        ReDim Preserve FilesListing(PosInFile)
                        FilesListing(PosInFile) = SearchFileName
                        SearchFileName = Dir()
                        PosInFile = PosInFile + 1
                    Else
                        SearchFileName = Dir()
                    End If
                End While
                ExtractFieFileName = ExecPath & "\sav\" & SelectedItems(PosInArray) & "_fie.sav"
                If Dir(ExtractFieFileName) <> "" Then
                    ExtractFile(ExtractFieFileName, FieFile)
                    PosInFieFile = 0
                    While PosInFieFile <= UBound(FieFile)
                        If InStr(LCase(FieFile(PosInFieFile)), "true") > 0 Then
                            ReDim Preserve FilesListing(PosInFile)
                            NameStart = InStr(FieFile(PosInFieFile), "\")
                            FileStart = InStr(NameStart + 1, FieFile(PosInFieFile), "\")

                            ' For the line x\dir\pic.bmp=true, NameStart is 2, FileStart is 6 and
                            ' the first bmp is at 11, so this takes 14 - 3 = 11 characters from
                            ' position 3, which gives dir\pic.bmp.
                            FilesListing(PosInFile) = Mid(FieFile(PosInFieFile), NameStart + 1, (InStr(LCase(FieFile(PosInFieFile)), "bmp") + 3) - (NameStart + 1))
                            PosInFile += 1
                            ReDim Preserve FilesListing(PosInFile)
                            ' For the same line it takes 11 - (6 - 2) = 7 characters from position
                            ' 7, which gives pic.bmp, so both the relative path and the bare name
                            ' are tried under sav\.
                            FilesListing(PosInFile) = Mid(FieFile(PosInFieFile), FileStart + 1, InStr(FileStart + 1, LCase(FieFile(PosInFieFile)), "bmp") - (FileStart - 2))

                            PosInFile += 1
                            PosInFieFile += 1
                        Else
                            PosInFieFile = PosInFieFile + 1
                        End If
                    End While

                End If
                Counter = 0
                SavFolder = ExecPath & "\sav\"
                While Counter <= UBound(FilesListing)
                    ' The Dir check passes over names that are already removed or absent,
                    ' including stale entries from an earlier name.
                    If Dir(SavFolder & FilesListing(Counter)) <> "" Then
                        Kill(SavFolder & FilesListing(Counter))
                        Counter += 1
                    Else
                        Counter += 1
                    End If
                End While
            Next
            ' Names are compared exactly, case included, unlike the case-insensitive file match
            ' above; a matching entry is blanked so RefreshFile leaves its line out.
            For Counter = 0 To UBound(AllItemsInFile)
                For PosInFile = 0 To UBound(SelectedItems)
                    If AllItemsInFile(Counter) = SelectedItems(PosInFile) Then AllItemsInFile(Counter) = ""
                Next
            Next
            RefreshFile(ExecPath & "\history.sav", AllItemsInFile)
            LstSauvegarde.Items.Clear()
            ' If every line was blanked, history.sav is written empty and ExtractFile leaves
            ' AllItemsInFile holding its blank entries, so the loop below ends with an empty list
            ' and Delete disabled.
            ExtractFile(ExecPath & "\history.sav", AllItemsInFile)
            PosInHistoryFile = 0
            While (PosInHistoryFile <= UBound(AllItemsInFile))
                LstSauvegarde.Items.Add(AllItemsInFile(PosInHistoryFile))
                If AllItemsInFile(PosInHistoryFile) = "" Then
                    LstSauvegarde.Items.Clear()
                    BtnDelete.Enabled = False
                End If
                PosInHistoryFile += 1

            End While
        Catch exAN As ArgumentNullException 'All Items in file is empty, so there is no item to list

        End Try

    End Sub

End Class
