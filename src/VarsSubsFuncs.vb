' Holds the shared state of a point-of-sale order-queue reader and loads one queue into it.
' LoadOrderQue is the entry point. It records its arguments in the mQue fields and creates a
' temporary folder for the call. It then has GetOrderQue copy the live queue file, or extract it
' from a dated backup ZIP, and split it into 128-byte records kept in OrdArray as hex and in
' ListOrderQ as text. After that it fills and indexes the order and POSB DataTables and calls
' GetOrder1stRegData, which copies header values from the first record into the m fields.
' Everything lives in public module fields, so each load overwrites the previous one, and the call
' order must be kept.
Imports System.Data.SQLite
Imports System.IO
Imports Microsoft.Win32

Partial Module VarsSubsFuncs

    Public POSRArray() As String

    Public strNQueDatFile As String = "C:\POS\NQue.dat"
    Public strNQuePrnFile As String = "C:\POS\NQuePrn.dat"
    Public strPathReps As String = "C:\SybeDex\Reps\Pos\"
    ''' <summary>
    ''' GetOrderQue rebuilds this path and strPathNonSetBK from the chosen server root, so these
    ''' defaults hold only until the first queue load.
    ''' </summary>
    Public strPathNonSet As String = "C:\Pos\NonSet.snc"
    Public strPathNonSetBK As String = "C:\Pos\NonSet_SQ.snc"
    Public strErrLogPath As String = "C:\Pos\err.log"

    Public mlstResourceFiles As New List(Of String)
    Public strServerName As String
    Public strExeFileName As String 'As of 05/19/2012

    'Temporary, for Dictionary based search
    Public idxPlus As Dictionary(Of String, DataRow)
    ''' <summary>
    ''' Lookup tables rebuilt by LoadOrderQue through BuildIndex. idxOrd, idxTrans and idxTransVoids
    ''' are keyed on each table's Pointer column, the others on column 0. All are set to Nothing at
    ''' the start of every load and stay Nothing if that load fails before indexing. idxTax and
    ''' idxTerm also stay Nothing when mBolNoPos is True.
    ''' </summary>
    Public idxEmp As Dictionary(Of String, DataRow)
    Public idxTax As Dictionary(Of String, DataRow)
    Public idxOrd As Dictionary(Of String, DataRow)
    Public idxTrans As Dictionary(Of String, DataRow)
    Public idxTransVoids As Dictionary(Of String, DataRow)
    Public idxTerm As Dictionary(Of String, DataRow)

    ''' <summary>
    ''' Text form of the queue records: one per 128-byte block, minus its CR LF, with duplicates and
    ''' the all-filler record removed. Element 0 is read as the header by GetOrder1stRegData.
    ''' </summary>
    Public listOrderQ As New List(Of String)

    Public mStrPrinterName As String

    Public dtOrderRecs As New DataTable()
    Public dtOrderTransactions As New DataTable()
    Public dtOrderVoids As New DataTable()
    Public dtOrderTimeAttn As New DataTable()
    Public dtOrderReps As New DataTable()
    Public dtOrderPlus As New DataTable()
    Public dtOrderEmps As New DataTable()

    Public dtPOSBPlus As New DataTable()
    Public dtPOSBEmp As New DataTable()
    Public dtPOSBTax As New DataTable()
    Public dtPOSBFlashSales As New DataTable()
    Public dtPOSBFlashAdjustments As New DataTable()
    Public dtPOSBFlashReceipts As New DataTable()

    Public dtPOSBTerminales As New DataTable()
    Public dtPOSBGrupos As New DataTable()
    Public dtPOSBRemotos As New DataTable()
    Public dtPOSBLAN As New DataTable()


    Public dtSKUdb As New DataTable()
    Public dtSKUDec As New DataTable()

    Public dtHAdb As New DataTable()
    Public dtHADec As New DataTable()

    Public strPOSBTipoCambio As String = String.Empty
    Public mTipoCambio As String
    Public strPOSBNombreEmpresa As String = String.Empty
    Public mFechaOrder As String
    Public mNombreEmpresa As String
    Public strBKFile As String
    Public bolReadPOSB As Boolean = False
    Public strPOSBFile As String = String.Empty
    Public mStr7zMsg As String
    Public mStr7zMsgError As String
    Public mExitCode As Integer
    Public mAutoCloseDate As String
    Public mAutoCloseTime As String
    Public mHoraOrder As String
    Public mLastOrderUsed As String
    Public mLastRecPoint As String
    Public mFileName As String
    Public mOrdSta As String
    Public mOrdBussinessName As String
    Public mOrdBussinessName1st As String
    Public mOrdBussinessName2nd As String
    Public mDatFecOrder As DateTime
    ''' <summary>
    ''' Elapsed milliseconds of the last load's POSB and order phases, stored as text by
    ''' LoadOrderQue.
    ''' </summary>
    Public mTimeReadPOS As String
    Public mTimeReadOrder As String
    ''' <summary>
    ''' Path of the local working copy of the queue inside mStrTmpDir. GetOrderQue points it at
    ''' OrderVta.que or, for a backup, at Order1.que from the ZIP.
    ''' </summary>
    Public mStrQueFile As String = String.Empty
    Public rwPlu As DataRow = Nothing
    Public NonSetSncArr() As String
    ''' <summary>
    ''' Per-load folder under C:\Pos\TMP, named by an upper-case GUID so repeated loads do not
    ''' collide. It is deleted at the end of LoadOrderQue when bolDelTmp is True.
    ''' </summary>
    Public mStrTmpDir As String = String.Empty

    Public mStrLastFolioNonSet As String

    Public mBolLocal As Boolean
    Public mBolCantNeg As Boolean = True
    Public mStrSQLServer As String
    Public mStrSQLPass As String

    ''' <summary>
    ''' Copies of the arguments of the last LoadOrderQue call. mQueBolLocal and mQueBolBK are
    ''' strings, so they receive the text form of the Boolean arguments.
    ''' </summary>
    Public mQueStrQueName As String
    Public mQueStrServerName As String
    Public mQueBolLocal As String
    Public mQueBolBK As String
    Public mQueStrBKDate As String

    ''' <summary>
    ''' Two-digit day, month and year of mDatFecOrder, set only after a successful load. For
    ''' example, day 5 becomes 05.
    ''' </summary>
    Public mda As String
    Public mmo As String
    Public myr As String

    ''' <summary>
    ''' Declared by upper bound, so each of these arrays holds 11 entries, 0 to 10, and the
    ''' adjustment arrays hold 7.
    ''' </summary>
    Public arrSalesDesc(10) As String
    Public arrSalesPlus(10) As String

    Public arrAdjustmDesc(6) As String
    Public arrAdjustmPlus(6) As String

    Public arrReceiptDesc(10) As String
    Public arrReceiptPlus(10) As String

    ''' <summary>
    ''' True only when the last GetOrderQue extracted a backup ZIP successfully. LoadOrderQue resets
    ''' it to False first.
    ''' </summary>
    Public bolBKFile As Boolean = False

    ''' <summary>
    ''' Live queue path and its _SQ companion on the chosen server. They are set only on the
    ''' non-backup path of GetOrderQue.
    ''' </summary>
    Public mStrOrdSourceFile As String = String.Empty
    Public mStrOrdSourceBKFile As String = String.Empty

    Public mBolGuestMin As Boolean = False

    Public ListOrderBlank As New List(Of String)

    ''' <summary>
    ''' When False, GetOrderQue skips reading and reports success, so the load reuses OrdArray and
    ''' ListOrderQ from the previous read.
    ''' </summary>
    Public mBolReadQue As Boolean = True

    Public ListOrderChkError As New List(Of String)

    Public mStrOrderChkError As String = String.Empty

    ''' <summary>
    ''' When True, LoadOrderQue indexes PLUs and employees from the order tables and skips the tax
    ''' and terminal indexes and CalculateTaxTrans.
    ''' </summary>
    Public mBolNoPos As Boolean = False
    Private bRec As Boolean = False

    Private lstOrdEmp As New List(Of String)
    Private lstOrdPlus As New List(Of String)

    ''' <summary>
    ''' When True, LoadOrderQue runs Fix97 after filling the DataTables and abandons the load if it
    ''' returns False.
    ''' </summary>
    Public mBol97 As Boolean = True

    Public IniciaProceso As String 'As of 05/19/2012
    Public strPrnCfg As String 'As of 05/19/2012

    Public mPrnPort As String
    Public mPrnTCPIP As String
    Public mPrnTCPPort As String
    Public mPrnBaud As String
    Public mPrnPari As String
    Public mPrnStop As String
    Public mPrnData As String
    Public mPrnConnStr As String

    Public mPrnTerminal As String = "005"
    ''' <summary>
    ''' Root of the POS drive: C:\ locally, or the server's c share as a UNC path. GetOrderQue sets
    ''' it before building any source path.
    ''' </summary>
    Private strSvr As String = "C:\"

    Public mSetQuebolAuto As Boolean = False

    Public OrdArray() As String

    Dim strUPC As String
    Dim strLongDesc As String
    Dim strPlu As String
    Dim strTabIva As String
    Dim strUnidad As String
    Dim strShortDes As String
    Dim strUPCAlt As String
    Dim strPrecio As String
    Dim strDept As String
    Dim strInPack As String
    Dim strUnits As String
    Dim strPrice2 As String
    Dim strPrice3 As String
    Dim strPrice4 As String
    Dim strPrice2Q As String
    Dim strPrice3Q As String
    Dim strPrice4Q As String

    ''' <summary>
    ''' Reference text for the 128-byte order record, with columns given as 1-based byte ranges and
    ''' CR LF in bytes 127 and 128.
    ''' </summary>
    Public strR01 As String = "   1-4   4  Record Pointer          & Sequence     4321 Chs" & vbCrLf &
            "   5-8   4  Time of trans             HHMM" & vbCrLf &
            "     9   1  Type indicator          0=Order rcd" & vbCrLf &
            "  10-15  6  Date of Order             MMDDYY   " & vbCrLf &
            "     16  1  Record Pointer extension                5 Ch" & vbCrLf &
            "  17-18  2  Terminal #                XXX      " & vbCrLf &
            "  19-20  2  Order Segment Counter              " & vbCrLf &
            "  21-26  6  Order #                 SSSSNN 000NNN" & vbCrLf &
            "     27  1  # of Checks                          " & vbCrLf &
            "  28-29  2  # of Guests                          " & vbCrLf &
            "  30-35  6  Primary   Server Name                " & vbCrLf &
            "     36  1  Folio #" & vbCrLf &
            "  37-39  3  Charge To #   Digits                876   8=MSC" & vbCrLf &
            "     40  1  Tendered                0=No, 1=Yes" & vbCrLf &
            "     41  1  Discount flag           0=No, 1=Yes" & vbCrLf &
            "     42  1  New Order flag          0=No, 1=Yes" & vbCrLf &
            "     43  1  Server clasification               " & vbCrLf &
            "     44  1  Order header modified   0=No, 1=Yes" & vbCrLf &
            "     45  1   1 =  Drawer access count" & vbCrLf &
            "                  8    Duplicate receipt printed" & vbCrLf &
            "                  9    Training mode order" & vbCrLf & vbCrLf &
            "            Charges     Tax Credits  Change" & vbCrLf &
            "  46-77 32  XXXXX.XXxxxxx.xxXXXXX.XXxxxxx.xx" & vbCrLf &
            "            678901234567890123456789012345678901" & vbCrLf &
            "                50        60        70" & vbCrLf & vbCrLf &
            "     78  1  Tax All override flag  0=No, 1=Yes, 2=Forgive ALL" & vbCrLf &
            "     79  1  Charged to HOUSE flag  0=No, 1=YES" & vbCrLf &
            "  80-84  5  Charge  to #   Digits               54321 1=LSC" & vbCrLf &
            "  85-90  6  Transfer pending       000AAA or SSSSAA   TmpUse" & vbCrLf &
            "  85-88  4  Cashiers# at tendering" & vbCrLf &
            "  89-90  2  NOT Posted message     [37] Hotel system" & vbCrLf &
            "  89-90  2  2 digit LOCATION #                         Retail" & vbCrLf &
            "  91-94  4  Primary   Server #" & vbCrLf &
            "  95-98  4  Transfer  Server #" & vbCrLf &
            "  95-98  4  Folio #  (RAD40 Format)" & vbCrLf &
            "     99  1  Transfer status  T=Transfer, R=Rejected" & vbCrLf &
            "                            P=Pending   A=Accepted" & vbCrLf &
            "100-102  3  Number Modified trans this Segmnt" & vbCrLf &
            "103-105  3  Current Trans this Order         " & vbCrLf &
            "106-108  3  Added   Trans this Order Segment " & vbCrLf &
            "    109  1  Discount code in process        " & vbCrLf &
            "    110  1  Day part code for price strategy" & vbCrLf &
            "    111  1  Location of terminal code       " & vbCrLf &
            "112-116  5  1st  Trans Pointer" & vbCrLf &
            "117-121  5  Last Trans Pointer" & vbCrLf &
            "    122  1  Concurrency flag     ^=Release" & vbCrLf &
            "                                 R=Do not release" & vbCrLf &
            "123-126  4  Time of Tender               HHMM" & vbCrLf &
            "    127  1  Carriage Control  [Z'0D']" & vbCrLf &
            "    128  1  Line Feed         [Z'0A']"

    ''' <summary>
    ''' Reference text for the 128-byte transaction record. Some ranges overlap because the text
    ''' lists food and retail variants of the same bytes.
    ''' </summary>
    Public strR02 As String = "  01-04   4  Record Pointer  &  Sequence   4321 Chs" & vbCrLf &
            "  05-08   4  Trans Time               HHMM" & vbCrLf &
            "     09   1  Trans Type Code              " & vbCrLf &
            "  10-15   6  Date                     MMDDYY" & vbCrLf &
            "     16   1  Record pointer extension   5 Ch" & vbCrLf &
            "  17-18   2  Terminal #                     " & vbCrLf &
            "  19-20   2  Segment  # This Order          " & vbCrLf &
            "  21-26   6  Order #                        " & vbCrLf &
            "     27   1  Check #                        " & vbCrLf &
            "     28   1  s    Sent indicator            " & vbCrLf &
            "     28   1  h    Advantage item" & vbCrLf &
            "     29   1  Quantity                       " & vbCrLf &
            "     30   1  Void / Hold  Indication  [V / H]" & vbCrLf &
            "  31-35   5  PLU Code                        " & vbCrLf &
            "     36   1  Discount code" & vbCrLf &
            "  37-44   8  Item Description" & vbCrLf &
            "     45   1  Open" & vbCrLf &
            "  46-69  24  Modifier Descriptions" & vbCrLf &
            "  61-68   8  Quantity                 qqqqq.qq  (Retail)" & vbCrLf &
            "     69   1  '#' = Scaled item " & vbCrLf &
            "  70-77   8  $ AMT  discounted        $$$$$.$$" & vbCrLf &
            "     78   1  Tax Code" & vbCrLf &
            "     79   1  Display Status          0=No,  1 Yes" & vbCrLf &
            "     80   1  Tender Code             0=No,1-5 Yes" & vbCrLf &
            vbTab & vbTab & vbTab & "G=Generic Inv trans" & vbCrLf &
            vbTab & vbTab & vbTab & "f Fuel in process" & vbCrLf &
            vbTab & vbTab & vbTab & "F Fuel completed" & vbCrLf &
            vbTab & vbTab & vbTab & "U Open department" & vbCrLf &
            vbTab & vbTab & vbTab & "R UPC  Scan format" & vbCrLf &
            vbTab & vbTab & vbTab & "b Banking trans" & vbCrLf &
            "     81   1  Archival Indicator      0=No,  1 Yes" & vbCrLf &
            "     82   1  Modified Indicator      0=No,  1 Yes" & vbCrLf &
            "  83-90   8  $ AMT undiscounted       $$$$$.$$" & vbCrLf &
            "  91-94   4  Primary  Server#" & vbCrLf &
            "  95-98   4  Current  Server#" & vbCrLf &
            " 99-102   4  Department code" & vbCrLf &
            "103-108   6  Transfer account#       | => Food   version" & vbCrLf &
            "103-106   4  Expiration date (MMYY)           -- Credit item" & vbCrLf &
            "    108   1  Mag card use flag (2=Yes)        -- Credit item" & vbCrLf &
            "    106   1    1 =    Returned item  |" & vbCrLf &
            "    107   1    1      Refunded item  | => Retail version" & vbCrLf &
            "    108   1    1,2,3  Type void      |" & vbCrLf &
            "    109   1  Discount code in process" & vbCrLf &
            "    110   1  Day part code for price strategy" & vbCrLf &
            "    111   1  Location of terminal code" & vbCrLf &
            "112-116   5  POINTER  to previous transaction" & vbCrLf &
            "117-121   5  POINTER  to order record" & vbCrLf &
            "122-122   1  NEW DAY cycling code [f=forward trans]" & vbCrLf &
            "123-126   4  Discount pointer  --  Completed trans" & vbCrLf &
            "123-126   4  'Void' Server/Manager # at time of void" & vbCrLf &
            "    127   1  Carriage Control         [Z'0D']" & vbCrLf &
            "    128   1  Line Feed                [Z'0A']"

    ''' <summary>
    ''' Layout of the queue header record. GetOrder1stRegData reads its start time and date,
    ''' auto-close date and time, last order number, last record pointer, file name and open/close
    ''' field at the positions listed here.
    ''' </summary>
    Public strR03 As String = "       01-04   4  Collecter Counter            " & vbCrLf &
        "          05   1         Open" & vbCrLf &
        "       06-10   5  OPEN or CLOSE  Field         " & vbCrLf &
        "       11-21  11  File name                  ORDER   QUE" & vbCrLf &
        "       22-20   9         Open" & vbCrLf &
        "       31-36   6  Time of START              HHMMSS" & vbCrLf &
        "       37-40   4         Open" & vbCrLf &
        "       41-46   6  Date of START              MMDDYY " & vbCrLf &
        "       47-50   4         Open" & vbCrLf &
        "       51-61  11  Name of NEW DAY program    [ARGUS.COM]" & vbCrLf &
        "       62-80             Open" & vbCrLf &
        "       81-86   6  Date of Auto Close         MMDDYY" & vbCrLf &
        "       87-90   4  Time of Auto Close         HHMM" & vbCrLf &
        "       91-100            Open" & vbCrLf &
        "      101-104  4   Last Order# Used" & vbCrLf &
        "      105-120 16         Open" & vbCrLf &
        "      121-125  5   Last Recorded record pointer (EOF rcd)" & vbCrLf &
        "          126  1         Open" & vbCrLf &
        vbCrLf &
        " End      " & vbCrLf &
        "        127   1  Carriage Control         [Z'0D']" & vbCrLf &
        "        128   1  Line Feed                [Z'0A']"

    Private regDat As RegistryKey
    Public mEmailAccount As String
    Public mEmailPassword As String
    Public mEmailServer As String
    Public mEmailPort As String
    Public mEmailSSL As String
    Public mEmailSendTo As String
    Public mLstEmailSendTo As New List(Of String)
    Public mSendEmail As String
    Public mSendDb As String
    Public mReadRegVer As String

    Private crypt As New SelvinixCryptography()
    Private regVer As String = "1"
    Private attachs() As String
    Private ToAddressies() As String

    Public mTrailerDoc As String

    ''' <summary>
    ''' Returns True only when the queue was read, turned into DataTables and, if mBol97 is set,
    ''' passed Fix97. With the defaults it reads order.que from the local C:\ drive. On every path
    ''' it still removes the temp folder (if asked), resets mBolCantNeg to True and records the
    ''' timings.
    ''' </summary>
    Public Function LoadOrderQue(Optional strQueName As String = "0", Optional strServerName As String = "localhost", Optional bolLocal As Boolean = True,
                                 Optional bolBK As Boolean = False, Optional strBKDate As String = "01012001", Optional bolDelTmp As Boolean = True, Optional bolOrderQ As Boolean = False) As Boolean
        Dim ret As Boolean = False
        Dim bolOrdRdState As Boolean = False
        Dim swOrd As New Stopwatch()
        Dim swPOSB As New Stopwatch()

        mQueStrQueName = strQueName
        mQueStrServerName = strServerName
        mQueBolLocal = bolLocal
        mQueBolBK = bolBK
        mQueStrBKDate = strBKDate

        'Added 2014-08-06
        idxPlus = Nothing
        idxEmp = Nothing
        idxTax = Nothing
        idxOrd = Nothing
        idxTrans = Nothing
        idxTransVoids = Nothing
        idxTerm = Nothing

        ' Cleared so values from a previous load cannot reach GetOrder1stRegData.
        strPOSBTipoCambio = String.Empty
        strPOSBNombreEmpresa = String.Empty
        bolBKFile = False

        'Directory's name as a GUID to ensure uniqueness
        Dim guid As String = System.Guid.NewGuid().ToString()

        'Directory where the Que will be extracted
        mStrTmpDir = "C:\Pos\TMP" & "\" & guid.ToUpper()

        'Directory creation
        Directory.CreateDirectory(mStrTmpDir)

        '1st, read the Order.Que
        swOrd = Stopwatch.StartNew()

        ' A False result skips all table work. ret stays False and control falls through to the
        ' cleanup.
        bolOrdRdState = GetOrderQue(strQueName, strServerName, bolLocal, bolBK, strBKDate, bolOrderQ)

        If bolOrdRdState = False Then
            swOrd.Stop()
        Else
            Dim bolLoadOQSuccess As Boolean = LoadOrdertoDataTables()
            If bolLoadOQSuccess Then


                ' Fix97 runs before any index is built. A failure jumps past every later step to
                ' the cleanup label, leaving ret False.
                If mBol97 = True Then
                    Dim fix97res As Boolean = Fix97()
                    If fix97res = False Then
                        GoTo fix97err
                    End If
                End If

                'Create some INDEX for DataTables
                idxOrd = BuildIndex(dtOrderRecs, dtOrderRecs.Columns("Pointer").Ordinal)
                ' Column ordinals are looked up by name, so each of these tables must have a
                ' Pointer column; otherwise Columns returns Nothing and .Ordinal throws.
                idxTrans = BuildIndex(dtOrderTransactions, dtOrderTransactions.Columns("Pointer").Ordinal)
                idxTransVoids = BuildIndex(dtOrderVoids, dtOrderVoids.Columns("Pointer").Ordinal)

                swOrd.Stop()
                'Load POSB contents
                swPOSB = Stopwatch.StartNew()
                ' POSB reading is timed separately with swPOSB, started just above.
                ReadPOSB(strQueName)

                ' The POSB branch builds all four indexes before CalculateTaxTrans is called. The
                ' mBolNoPos branch builds only the PLU and employee indexes.
                If mBolNoPos = True Then
                    idxPlus = BuildIndex(dtOrderPlus, 0)
                    idxEmp = BuildIndex(dtOrderEmps, 0)
                Else
                    idxPlus = BuildIndex(dtPOSBPlus, 0)
                    idxEmp = BuildIndex(dtPOSBEmp, 0)
                    idxTax = BuildIndex(dtPOSBTax, 0)
                    idxTerm = BuildIndex(dtPOSBTerminales, 0)
                    'Recalculate every tax code for every transaction
                    CalculateTaxTrans()
                End If

                swPOSB.Stop()

                ' Runs after ReadPOSB, so the POSB business name and exchange rate it copies are
                ' whatever that read left in the strPOSB fields.
                GetOrder1stRegData()

                mda = mDatFecOrder.Day.ToString().PadLeft(2, "0"c)
                mmo = mDatFecOrder.Month.ToString().PadLeft(2, "0"c)
                ' The year text must have four digits for Substring(2, 2), which keeps its last
                ' two digits.
                myr = mDatFecOrder.Year.ToString().Substring(2, 2).PadLeft(2, "0"c)

                ret = True
            End If
        End If
' Cleanup label, reached by normal flow and by the Fix97 failure jump.
fix97err:
        ' Delete errors are ignored, so a locked file cannot turn a finished load into a failure.
        ' With bolDelTmp False, the extracted files stay in the folder.
        Try
            If bolDelTmp Then
                Directory.Delete(mStrTmpDir, True)
            End If
        Catch ex As Exception

        End Try
        mBolCantNeg = True
        ' The Long readings are stored into String fields. If the queue read fails, swPOSB was
        ' never started and reads 0. After a Fix97 failure, swOrd is still running and its current
        ' reading is taken.
        mTimeReadOrder = swOrd.ElapsedMilliseconds
        mTimeReadPOS = swPOSB.ElapsedMilliseconds
        Return ret
    End Function

    ''' <summary>
    ''' Makes a local working copy of the queue and splits it into records. It returns True only
    ''' when mStrQueFile exists and the conversion finished without an outer exception. The copy
    ''' comes from a backup ZIP when bolBK is set, and from the live order file otherwise.
    ''' </summary>
    Public Function GetOrderQue(strQueName As String, strServerName As String, bolLocal As Boolean,
            bolBK As Boolean, strBKDate As String, bolOrderQ As Boolean) As Boolean
        ' Nothing is read and success is reported, so LoadOrderQue goes on with the records from
        ' the previous read.
        If mBolReadQue = False Then
            Return True
        End If

        Dim bolReadState As Boolean = False
        Dim strBKFilePath As String = String.Empty

        Dim randomString = String.Empty

        ' Default working file. It exists only if the copy below succeeds, so a missing source
        ' makes the File.Exists check fail.
        mStrQueFile = mStrTmpDir & "\" & "OrderVta.que"

        'Proceso de lectura del order.que

        If Uri.IsWellFormedUriString(strServerName.Trim(), UriKind.Absolute) Then
            strServerName = strServerName
        Else
            strServerName = strServerName
        End If

        If Not bolLocal Then
            strSvr = "\\" & strServerName & "\c\"
        Else
            strSvr = "C:\"
        End If

        ' The NonSet paths follow the same server root as the queue.
        strPathNonSet = strSvr & "pos\NonSet.snc"
        strPathNonSetBK = strSvr & "pos\NonSet_SQ.snc"

        If bolBK = True Then
            ' strBKDate needs at least eight characters; otherwise Substring throws outside any
            ' Try and the exception leaves this function. The three slices rejoin its first eight
            ' characters, so the file name is BK, those characters, then .ZIP.
            strBKFilePath = strSvr + "BDrive\ZBack\BK" + strBKDate.Substring(0, 2) + strBKDate.Substring(2, 2) + strBKDate.Substring(4, 4) + ".ZIP"
            'BK012019
            If File.Exists(strBKFilePath) Then
                Try
                    Directory.CreateDirectory(mStrTmpDir)

                    ' On success the queue is read from Order1.que among the extracted files. On
                    ' failure the message includes mStr7zMsgError, and mStrQueFile keeps the
                    ' OrderVta.que name.
                    If ExtractAllFromZip(strBKFilePath, mStrTmpDir) Then

                        mStrQueFile = mStrTmpDir & "\" & "Order1.que"

                        bolBKFile = True
                    Else
                        MsgBox("Error en Archivo " + Path.GetFileName(strBKFilePath) + vbCrLf + vbCrLf + mStr7zMsgError)
                        bolBKFile = False
                    End If

                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
            Else
                ' A missing ZIP leaves mStrQueFile at OrderVta.que, which has not been created in
                ' the new folder, so the function returns False without a message.
                strBKFilePath = String.Empty
            End If
        Else

            ' Queue name 0 selects order.que. Any other name is appended, so 2 reads order2.que.
            If strQueName = "0" Then
                mStrOrdSourceFile = strSvr & "pos\order.que"
                mStrOrdSourceBKFile = strSvr & "pos\order_SQ.que"
            Else
                mStrOrdSourceFile = strSvr & "pos\order" & strQueName & ".que"
                mStrOrdSourceBKFile = strSvr & "pos\order" & strQueName & "_SQ.que"
            End If

            mStrQueFile = mStrTmpDir & "\" & "OrderVta.que"

            ' Copy errors are swallowed. The File.Exists test below turns a failed copy into a
            ' False result.
            Try
                File.Copy(mStrOrdSourceFile, mStrQueFile, True)
            Catch ex As Exception

            End Try
        End If

        If File.Exists(mStrQueFile) Then
            Try
                ' When bolOrderQ is set, a further copy is written to C:\Pos\Order1q1.que, and
                ' errors are ignored.
                If bolOrderQ Then 'Se supone que esto esta en GLOBALS
                    Try
                        File.Copy(mStrQueFile, "C:\Pos\Order1q1.que", True)
                    Catch ex As Exception

                    End Try
                End If

                Dim i As Integer = 0

                ' Each record is 128 bytes, which is 256 hex characters, matching the layouts in
                ' strR01 to strR03.
                Dim intBlSize As Integer = 256
                ' A record of &H1A filler loses its CR LF in the loop, leaving 128 - 2 = 126
                ' characters. This is the empty-slot text removed below.
                Dim strBlanco As String = New String(ChrW(&H1A), 126)


                Try
                    '22-08-2018
                    ListOrderQ.Clear()

                    ' Bytes are turned into hex so each block can be kept in OrdArray as hex text
                    ' and decoded to a string by HexToStr.
                    Dim Que = File.ReadAllBytes(mStrQueFile)
                    Dim hexstring = String.Join("", Que.Select(Function(b) b.ToString("X2")).ToArray())
                    ' One slot per started 256-character block. For example, a 300-byte file gives
                    ' 600 hex characters and (599 \ 256) + 1 = 3 slots.
                    ReDim OrdArray((Len(hexstring) - 1) \ intBlSize)

                    For j As Integer = 1 To Len(hexstring) Step intBlSize
                        Try
                            ' In the 300-byte case, the third pass (j = 513) asks for
                            ' Substring(512, 256) of 600 characters and throws. The inner Catch
                            ' shows a message and i is not advanced, so a trailing partial block
                            ' is left out of ListOrderQ and its OrdArray slot stays Nothing.
                            OrdArray(i) = hexstring.Substring(j - 1, intBlSize)

                            ' CR LF pairs are removed first. Any lone CR or LF left inside the
                            ' data then becomes a space, so the record stays on one line and keeps
                            ' its length.
                            Dim str As String = HexToStr(hexstring.Substring(j - 1, intBlSize)).Replace("" & vbCr & vbLf, "")

                            str = str.Replace(ChrW(13), " "c)
                            str = str.Replace(ChrW(10), " "c)

                            ListOrderQ.Add(str)

                            i += 1

                        Catch ex As Exception
                            MsgBox(i & " - " & ex.Message)
                        End Try
                    Next
                    '22-08-2018

                    ListOrderQ = ListOrderQ.Distinct().ToList()

                    ' After Distinct, at most one filler record remains, so one Remove clears it.
                    ' OrdArray is not deduplicated, so an index into ListOrderQ need not point to
                    ' the same record in OrdArray once entries were dropped.
                    ListOrderQ.Remove(strBlanco)
                    OrdArray = OrdArray

                    bolReadState = True
                Catch ex As Exception
                    MsgBox(i & " - " & ex.Message)
                End Try

            Catch ex As Exception
                MsgBox(ex.Message)
                bolReadState = False
            End Try
        Else
            bolReadState = False
        End If

        Return bolReadState
    End Function

    ''' <summary>
    ''' Treats the first entry of ListOrderQ as the queue header and copies its fields into the m
    ''' fields, using the byte positions and lengths listed in strR03. With an empty list it returns
    ''' and leaves every field as it was.
    ''' </summary>
    Public Sub GetOrder1stRegData()
        If ListOrderQ.Count = 0 Then
            Return
        End If

        Dim primOrd As String = ListOrderQ(0).ToString()

        'Start Date
        mFechaOrder = GetOrdDat(primOrd, 41, 6)

        'Local date
        Try
            ' mFechaOrder is MMDDYY, so the slices pass year, month and day to DateSerial. Short
            ' or non-numeric text throws, and the order date falls back to today.
            mDatFecOrder = DateSerial(mFechaOrder.Substring(4, 2), mFechaOrder.Substring(0, 2), mFechaOrder.Substring(2, 2))
        Catch ex As Exception
            mDatFecOrder = Date.Today
        End Try

        'Business' Name
        mNombreEmpresa = strPOSBNombreEmpresa
        'Exchange rate (used for Mixed operations)
        mTipoCambio = strPOSBTipoCambio

        'Closing Date
        mAutoCloseDate = GetOrdDat(primOrd, 81, 6)
        'Closing Time
        mAutoCloseTime = GetOrdDat(primOrd, 87, 4)

        ' Start time, HHMMSS per strR03.
        mHoraOrder = GetOrdDat(primOrd, 31, 6)

        'Byte 91, 10 bytes long
        mOrdBussinessName1st = GetOrdDat(primOrd, 91, 10)
        'Byte 105, 16 bytes long
        mOrdBussinessName2nd = GetOrdDat(primOrd, 105, 16)
        ' Positions 91 and 105 are marked Open in strR03. The text found there is joined without a
        ' separator into the business name.
        mOrdBussinessName = mOrdBussinessName1st + mOrdBussinessName2nd

        ' Last order number used, and below it the last recorded record pointer, per strR03.
        mLastOrderUsed = GetOrdDat(primOrd, 101, 4)

        mLastRecPoint = GetOrdDat(primOrd, 121, 5)

        mFileName = GetOrdDat(primOrd, 11, 11)

        ' Position 6, five characters: the OPEN or CLOSE field of the header.
        mOrdSta = GetOrdDat(primOrd, 6, 5)
    End Sub

End Module
