' A picker form that lists building parts from a Jet price database, prices the chosen part as
' wages, materials and rent, and returns the result through read-only properties. The caller sets
' VSPriceDatabasePath, and optionally VSPriceID, before the form loads. Load fills the tree from
' the group and part tables and, if an ID was preset, selects and prices that part. Clicking a
' part node reprices it, using ingredient rows from vsbd.mdb and wage rates from vssystem.mdb.
' Select copies the shown values into fields and hides the form, and Success lets the caller first
' confirm that both database files exist.
Imports VB = Microsoft.VisualBasic
Imports Scripting
Friend Class frmVSPriceSelect
	Inherits System.Windows.Forms.Form


	Private mDatabasePath As String
	Private mVSPrice As String
	Private mVSPriceDesc As String
	Private mVSPriceID As String
	Private bSuccess As Boolean
	''' <summary>
	''' Load sets this to True and only btnSelect_Click clears it, so closing the form any other way
	''' reports a cancel.
	''' </summary>
	Private bCancel As Boolean

	Public ReadOnly Property Cancel() As Boolean
		Get
			Cancel = bCancel
		End Get
	End Property

	''' <summary>
	''' The value has file names appended directly, so it must end with a path separator; if it is
	''' empty, BuildTree does nothing.
	''' </summary>
	Public WriteOnly Property VSPriceDatabasePath() As String
		Set(ByVal Value As String)
			mDatabasePath = Value
		End Set
	End Property

	Public ReadOnly Property VSPrice() As String
		Get
			VSPrice = mVSPrice
		End Get
	End Property


	Public ReadOnly Property VSPriceDesc() As String
		Get
			VSPriceDesc = mVSPriceDesc
		End Get
	End Property


	''' <summary>
	''' Holds a BDid, not a node name, and must be set before Load for the part to be preselected
	''' and priced.
	''' </summary>
	Public Property VSPriceID() As String
		Get
			VSPriceID = mVSPriceID
		End Get
		Set(ByVal Value As String)
			mVSPriceID = Value
		End Set
	End Property


	''' <summary>
	''' Each read checks the files again and may show a message box; the system database is checked
	''' only if the price database exists.
	''' </summary>
	Public ReadOnly Property Success() As Boolean
		Get
			Dim fs As IFileSystem3 = New FileSystemObject
			Success = fs.FileExists(mDatabasePath & "vsbd.mdb")
			If Not Success Then
				MsgBox("V&S prisdatabasen kunne ikke findes på følgende lokation: " & vbCrLf & vbCrLf & mDatabasePath & "vsbd.mdb", MsgBoxStyle.Exclamation)
			Else
				Success = fs.FileExists(mDatabasePath & "vssystem.mdb")
				If Not Success Then
					MsgBox("V&S systemdatabasen kunne ikke findes på følgende lokation: " & vbCrLf & vbCrLf & mDatabasePath & "vssystem. mdb", MsgBoxStyle.Exclamation)
				End If
			End If
			fs = Nothing
		End Get
	End Property

	''' <summary>
	''' The values come from the text boxes, so they belong to the part priced last, and the total
	''' is the rounded string from FormatText.
	''' </summary>
	Private Sub btnSelect_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSelect.Click
		mVSPrice = ctlTotal.Text
		mVSPriceID = ctlID.Text
		mVSPriceDesc = ctlDesc.Text
		bCancel = False
		Me.Hide()
	End Sub

	Private Sub ctlTree_NodeClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles ctlTree.NodeMouseClick
		Dim myNode As System.Windows.Forms.TreeNode
		myNode = eventArgs.Node
		' Group nodes are named with a "TREE" suffix and part nodes with an "ID" suffix, so
		' dropping the last two characters gives the BDid, e.g. "123ID" becomes "123".
		If InStr(myNode.Name, "TREE") = 0 Then
			GetBuildingPartDetails(VB.Left(myNode.Name, Len(myNode.Name) - 2))
		End If
	End Sub

	Private Sub frmVSPriceSelect_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Call BuildTree()
		ctlDesc.Enabled = False
		ctlMaterials.Enabled = False
		ctlRent.Enabled = False
		ctlWages.Enabled = False
		ctlTotal.Enabled = False
		bCancel = True
	End Sub

	Private Sub BuildTree()
		If mDatabasePath <> "" Then
			GetBuildingParts()
			If mVSPriceID <> "" Then
				' Searching all children finds the part at any depth; pricing still runs when no
				' node matches, because the call below does not depend on the search.
				Dim foundNodes() As System.Windows.Forms.TreeNode = ctlTree.Nodes.Find(mVSPriceID & "ID", True)
				If foundNodes.Length > 0 Then ctlTree.SelectedNode = foundNodes(0)
				GetBuildingPartDetails(mVSPriceID)
			End If
		End If
	End Sub

	''' <summary>
	''' Loads groups first and then parts, because each part is attached under a group node that
	''' must already exist.
	''' </summary>
	Public Sub GetBuildingParts(Optional ByVal strSfBNo As String = "")
		Dim DB_PATH As String
		Dim strSQL As String
		Dim sqlCommand As System.Data.Common.DbCommand
		Dim conStr As String
		Dim sqlConnection As System.Data.Common.DbConnection
		Dim nodeParent As System.Windows.Forms.TreeNode
		Dim dbReaderGroups As System.Data.Common.DbDataReader
		Dim iPrevGrIndent As Short
		Dim iPrevGrNode As Short

		DB_PATH = mDatabasePath & "vsbd.mdb"
		conStr = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & DB_PATH & ";Mode=ReadWrite;Persist Security Info=False;Jet OLEDB:Database Password=YOUR_DATABASE_PASSWORD"

		sqlConnection = New System.Data.OleDb.OleDbConnection(conStr)

		sqlConnection.Open()

		'* BYGNINGSDELSgRUPPER
		strSQL = "SELECT GRnr, GRNavn, GRIndent FROM tblBDGrp order by GRnr"
		sqlCommand = sqlConnection.CreateCommand()
		sqlCommand.CommandText = strSQL
		dbReaderGroups = sqlCommand.ExecuteReader()

		iPrevGrIndent = 0
		iPrevGrNode = 1

		While dbReaderGroups.Read
			' Groups with GRIndent 0 are appended or inserted at the root, and other groups are
			' inserted at the root at the index held in iPrevGrIndent, which then takes the new
			' node's index.
			If dbReaderGroups("GRIndent") = 0 Then
				'* Put group nodes on level 0
				If iPrevGrIndent > 0 Then
					nodeParent = ctlTree.Nodes.Insert(iPrevGrNode, "")
				Else
					nodeParent = ctlTree.Nodes.Add("")
				End If
				nodeParent.Text = Replace(CStr(dbReaderGroups("GRnr")), " ", "") & " " & dbReaderGroups("GRNavn")
				' Spaces are removed and the number goes through CShort, so leading zeros are
				' dropped: "0 12" becomes "012", then 12, then "12TREE".
				nodeParent.Name = CStr(CShort(Replace(CStr(dbReaderGroups("GRnr")), " ", ""))) & "TREE"
				iPrevGrNode = CShort(nodeParent.Index)
				iPrevGrIndent = 0
			Else
				If iPrevGrNode = iPrevGrIndent Then
					nodeParent = ctlTree.Nodes.Insert(iPrevGrIndent, "")
				Else
					nodeParent = ctlTree.Nodes.Insert(iPrevGrIndent, "")
				End If
				nodeParent.Text = Replace(CStr(dbReaderGroups("GRnr")), " ", "") & " " & dbReaderGroups("GRNavn")
				nodeParent.Name = CStr(CShort(Replace(CStr(dbReaderGroups("GRnr")), " ", ""))) & "TREE"
				iPrevGrIndent = CShort(nodeParent.Index)
			End If
		End While
		dbReaderGroups.Close()


		'* Bygningsdele
		strSQL = "select BDnr, BDtxt, BDid from tblBD order by BDnr"
		sqlCommand = sqlConnection.CreateCommand()
		sqlCommand.CommandText = strSQL
		dbReaderGroups = sqlCommand.ExecuteReader()

		iPrevGrIndent = 0
		iPrevGrNode = 1

		Dim strPrevBDNR As String
		strPrevBDNR = ""

		While dbReaderGroups.Read
			' The group key is the first four characters of BDnr converted to Short plus "TREE";
			' if no group node has that name, indexing the empty result throws.
			nodeParent = ctlTree.Nodes.Find(CShort(VB.Left(dbReaderGroups("BDnr"), 4)) & "TREE", True)(0).Nodes.Add("")
			nodeParent.Text = dbReaderGroups("BDnr") & " " & dbReaderGroups("BDtxt")
			nodeParent.Name = CShort(dbReaderGroups("BDid")) & "ID"
		End While

		dbReaderGroups.Close()

		sqlConnection.Close()

		dbReaderGroups = Nothing
		sqlConnection = Nothing
	End Sub

	''' <summary>
	''' The returned connection is already open, and the caller must close it.
	''' </summary>
	Private Function CreateConnection(ByVal conStr As String) As System.Data.Common.DbConnection
		Dim sqlConnection As System.Data.OleDb.OleDbConnection
		sqlConnection = New System.Data.OleDb.OleDbConnection(conStr)
		sqlConnection.Open()
		Return sqlConnection
	End Function

	''' <summary>
	''' Adds at most one unnamed parameter, which OleDb binds by position to the single "?" in the
	''' statement.
	''' </summary>
	Private Function ExecuteSQL(ByVal refConn As System.Data.Common.DbConnection, ByVal strSql As String, Optional ByVal paramValue As Object = Nothing) As System.Data.Common.DbDataReader
		Dim sqlCommand As System.Data.Common.DbCommand
		sqlCommand = refConn.CreateCommand()
		sqlCommand.CommandText = strSql
		If paramValue IsNot Nothing Then
			Dim sqlParameter As System.Data.Common.DbParameter = sqlCommand.CreateParameter()
			sqlParameter.Value = paramValue
			sqlCommand.Parameters.Add(sqlParameter)
		End If
		ExecuteSQL = sqlCommand.ExecuteReader()
	End Function

	''' <summary>
	''' Sums the three cost parts over every ingredient row of the part, fills the text boxes, and
	''' loads the part's picture.
	''' </summary>
	Public Sub GetBuildingPartDetails(ByVal strKey As String)
        Dim nDir As String
        Dim strSQL As String
        Dim FDreg As Short
        Dim conStr As String
        Dim conStr2 As String
        Dim sqlConnection As System.Data.Common.DbConnection
        Dim sConnection2 As System.Data.Common.DbConnection
        Dim dbReaderBYGNdel As System.Data.Common.DbDataReader
        Dim dbReaderBYGNdel_BDFD As System.Data.Common.DbDataReader
        Dim dbReaderBYGNdel_BDFD_FD As System.Data.Common.DbDataReader = Nothing
        Dim dbReaderAL As System.Data.Common.DbDataReader
        Dim dWages As Double
        Dim dMaterials As Double
        Dim dRent As Double
        Dim nPoint As Double
        Dim bFirstLoop As Boolean
        Dim DB_PATH As String
        Dim strName As String

        DB_PATH = mDatabasePath & "vsbd.mdb"
        conStr = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & DB_PATH & ";Mode=ReadWrite;Persist Security Info=False;Jet OLEDB:Database Password=YOUR_DATABASE_PASSWORD"
        sqlConnection = CreateConnection(conStr)
        strSQL = "select BDnr, BDid, BDtxt, BDmgd from tblBD where BDid = ?"
        dbReaderBYGNdel = ExecuteSQL(sqlConnection, strSQL, CInt(strKey))
        ' The result of Read is ignored, so an unknown key only fails later, when a field is read.
        dbReaderBYGNdel.Read()
        DB_PATH = mDatabasePath & "vssystem.mdb"
        conStr2 = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & DB_PATH & ";Mode=ReadWrite;Persist Security Info=False"
        sConnection2 = CreateConnection(conStr2)

        dMaterials = 0
        dWages = 0
        dRent = 0

        strSQL = "select * from tblLøn"
        dbReaderAL = ExecuteSQL(sConnection2, strSQL)

        'Get building-ingredients
        strSQL = "SELECT * FROM tblBDFD WHERE BDFDbdnr = ?"

        dbReaderBYGNdel_BDFD = ExecuteSQL(sqlConnection, strSQL, dbReaderBYGNdel("BDid"))

        While dbReaderBYGNdel_BDFD.Read

            ' The BDFDbog column of each ingredient row supplies the name of the table that is
            ' appended to "tbl".
            strSQL = "SELECT * FROM tbl" & dbReaderBYGNdel_BDFD("BDFDbog") & " WHERE FDid = ?"

            ' The reader from the previous ingredient is closed before a new one is opened on the
            ' same connection.
            If Not dbReaderBYGNdel_BDFD_FD Is Nothing Then dbReaderBYGNdel_BDFD_FD.Close()
            dbReaderBYGNdel_BDFD_FD = ExecuteSQL(sqlConnection, strSQL, dbReaderBYGNdel_BDFD("BDFDfdnr"))

            If dbReaderBYGNdel_BDFD_FD.Read Then

                If Not IsDBNull(dbReaderBYGNdel_BDFD_FD("FDReg")) Then
                    FDreg = dbReaderBYGNdel_BDFD_FD("FDReg")

                Else
                    ' With no FDReg, 100 gives an exponent of 0.1 for wages and rent; materials
                    ' always use 0.05.
                    FDreg = 100
                End If

                'Get Materials
                If Not IsDBNull(dbReaderBYGNdel_BDFD_FD("FDmat")) Then
                    ' The base quantity is BDFDmgd times BDmgd, scaled against the ingredient's
                    ' FDmdmgd to adjust the unit price.
                    nPoint = subIntPol(0.05, dbReaderBYGNdel_BDFD("BDFDmgd") * dbReaderBYGNdel("BDmgd"), dbReaderBYGNdel_BDFD_FD("FDmdmgd"))
                    dMaterials = dMaterials + (dbReaderBYGNdel_BDFD_FD("FDmat") * nPoint * dbReaderBYGNdel_BDFD("BDFDmgd"))
                End If

                If Not IsDBNull(dbReaderBYGNdel_BDFD_FD("FDtid")) Then
                    bFirstLoop = False
                    nPoint = subIntPol(FDreg / 1000, dbReaderBYGNdel_BDFD("BDFDmgd") * dbReaderBYGNdel("BDmgd"), dbReaderBYGNdel_BDFD_FD("FDmdmgd"))

                    ' The wage table is reopened for each ingredient so the search starts again
                    ' from the first row.
                    dbReaderAL.Close()
                    dbReaderAL = ExecuteSQL(sConnection2, "select * from tblLøn")

                    ' The flag stops the loop after the first row whose ALkode equals FDfag,
                    ' adding FDtid*ALløn*nPoint*60*BDFDmgd once; if no row matches, nothing is
                    ' added.
                    While dbReaderAL.Read And Not bFirstLoop
                        If dbReaderAL("ALkode") = dbReaderBYGNdel_BDFD_FD("FDfag") Then bFirstLoop = True
                        If bFirstLoop Then dWages = dWages + (dbReaderBYGNdel_BDFD_FD("FDtid") * dbReaderAL("ALløn") * nPoint * 60 * dbReaderBYGNdel_BDFD("BDFDmgd"))

                    End While
                End If

                'Get Rent
                If Not IsDBNull(dbReaderBYGNdel_BDFD_FD("FDleje")) Then
                    nPoint = subIntPol(FDreg / 1000, dbReaderBYGNdel_BDFD("BDFDmgd") * dbReaderBYGNdel("BDmgd"), dbReaderBYGNdel_BDFD_FD("FDmdmgd"))
                    dRent = dRent + (dbReaderBYGNdel_BDFD_FD("FDleje") * nPoint * dbReaderBYGNdel_BDFD("BDFDmgd"))
                End If
            End If

        End While

        ctlID.Text = CStr(dbReaderBYGNdel("BDid"))
        ctlDesc.Text = CStr(dbReaderBYGNdel("BDtxt"))
        ctlWages.Text = FormatText(CStr(dWages))
        ctlMaterials.Text = FormatText(CStr(dMaterials))
        ctlRent.Text = FormatText(CStr(dRent))
        ' The total is rounded from the unrounded sum, so it can differ by a cent from the sum of
        ' the three shown values.
        ctlTotal.Text = FormatText(CStr(dWages + dMaterials + dRent))

        nDir = CStr(dbReaderBYGNdel("BDnr"))

        nDir = Replace(nDir, ".", "")
        nDir = Replace(nDir, ",", "")
        ' Dots and commas are removed and the last two characters dropped, e.g. "12.34.56" becomes
        ' "123456", then "1234", giving billede\1234.bmp.
        nDir = VB.Left(nDir, Len(nDir) - 2)

        strName = mDatabasePath & "billede\" & nDir & ".bmp"
        ' A missing or unreadable picture is skipped, and the previous image stays shown.
        On Error Resume Next
        imgPicture.Image = System.Drawing.Image.FromFile(strName)

        On Error GoTo 0
        dbReaderBYGNdel.Close()
        If Not dbReaderBYGNdel_BDFD_FD Is Nothing Then dbReaderBYGNdel_BDFD_FD.Close()
        dbReaderBYGNdel_BDFD.Close()
        dbReaderAL.Close()

        sqlConnection.Close()
        sConnection2.Close()

        dbReaderBYGNdel = Nothing
        dbReaderBYGNdel_BDFD_FD = Nothing
        dbReaderBYGNdel_BDFD = Nothing
        dbReaderAL = Nothing
        sqlConnection = Nothing
        sConnection2 = Nothing
    End Sub

    Function subIntPol(ByRef dLokp As Double, ByRef dLokBmgd As Double, ByRef dLokNmgd As Double) As Double
        ' Equals e^((N/B)^p - 1): when N equals B the factor is 1, and when N/B = 2 with p = 0.05
        ' it is 2^0.05 ≈ 1.0353, so about e^0.0353 ≈ 1.036.
        subIntPol = (Math.Exp(1) ^ ((dLokNmgd / dLokBmgd) ^ dLokp)) / Math.Exp(1)
    End Function

    ''' <summary>
    ''' Rounds to two decimals; both CDbl and CStr use the current culture, so the text round-trips
    ''' in the same locale.
    ''' </summary>
    Private Function FormatText(ByVal strText As String) As String
        Dim vTemp As Double
        vTemp = CDbl(strText)
        vTemp = Math.Round(vTemp, 2)
        FormatText = CStr(vTemp)
    End Function

End Class
