''' <summary>
''' Shows reference descriptions of three fixed-width record layouts from an order queue file in a
''' text box on a form. Each layout is held as a string field built once when the form is created.
''' The load handler and the three button handlers only copy one of those strings into TextBox1. The
''' order record is shown at load and again by Button1, the transaction record by Button2, and the
''' file header record by Button3. No other state is kept, and the text box content is the only
''' thing that changes.
''' </summary>
Public Class NQueLayout

    ''' <summary>
    ''' Order record layout as display text, one field per line: a 1-based column range, its length,
    ''' the field name, and a sample format or codes. Length is end minus start plus one, so 21-26
    ''' gives 6 for the order number. Some columns are listed more than once, such as 85-90 beside
    ''' 85-88 and 89-90, or 95-98 twice; these are alternate uses of the same columns, tagged by
    ''' system or usage. Columns 46-77 are four 8-character amounts, 4 x 8 = 32, with a ruler
    ''' beneath showing the last digit of each column number.
    ''' </summary>
    Dim strRecord As String = "	   1-4   4  Record Pointer          & Sequence     4321 Chs" + vbNewLine _
                            + "	   5-8   4  Time of trans             HHMM" + vbNewLine _
                            + "	     9   1  Type indicator          0=Order rcd" + vbNewLine _
                            + "	  10-15  6  Date of Order             MMDDYY   " + vbNewLine _
                            + "	     16  1  Record Pointer extension                5 Ch" + vbNewLine _
                            + "	  17-18  2  Terminal #                XXX      " + vbNewLine _
                            + "	  19-20  2  Order Segment Counter              " + vbNewLine _
                            + "	  21-26  6  Order #                 SSSSNN 000NNN" + vbNewLine _
                            + "	     27  1  # of Checks                          " + vbNewLine _
                            + "	  28-29  2  # of Guests                          " + vbNewLine _
                            + "	  30-35  6  Primary   Server Name                " + vbNewLine _
                            + "	     36  1  Folio #" + vbNewLine _
                            + "	  37-39  3  Charge To #   Digits                876   8=MSC" + vbNewLine _
                            + "	     40  1  Tendered                0=No, 1=Yes" + vbNewLine _
                            + "	     41  1  Discount flag           0=No, 1=Yes" + vbNewLine _
                            + "	     42  1  New Order flag          0=No, 1=Yes" + vbNewLine _
                            + "	     43  1  Server clasification               " + vbNewLine _
                            + "	     44  1  Order header modified   0=No, 1=Yes" + vbNewLine _
                            + "	     45  1   1 =  Drawer access count" + vbNewLine _
                            + "	                  8    Duplicate receipt printed" + vbNewLine _
                            + "	                  9    Training mode order" + vbNewLine _
                            + "	" + vbNewLine _
                            + "	            Charges     Tax Credits  Change" + vbNewLine _
                            + "	  46-77 32  XXXXX.XXxxxxx.xxXXXXX.XXxxxxx.xx" + vbNewLine _
                            + "	            678901234567890123456789012345678901" + vbNewLine _
                            + "	                50        60        70" + vbNewLine _
                            + "	" + vbNewLine _
                            + "	     78  1  Tax All override flag  0=No, 1=Yes, 2=Forgive ALL" + vbNewLine _
                            + "	     79  1  Charged to HOUSE flag  0=No, 1=YES" + vbNewLine _
                            + "	  80-84  5  Charge  to #   Digits               54321 1=LSC" + vbNewLine _
                            + "	  85-90  6  Transfer pending       000AAA or SSSSAA   TmpUse" + vbNewLine _
                            + "	  85-88  4  Cashiers# at tendering" + vbNewLine _
                            + "	  89-90  2  NOT Posted message     [37] Hotel system" + vbNewLine _
                            + "	  89-90  2  2 digit LOCATION #                         Retail" + vbNewLine _
                            + "	  91-94  4  Primary   Server #" + vbNewLine _
                            + "	  95-98  4  Transfer  Server #" + vbNewLine _
                            + "	  95-98  4  Folio #  (RAD40 Format)" + vbNewLine _
                            + "	     99  1  Transfer status  T=Transfer, R=Rejected" + vbNewLine _
                            + "	                            P=Pending   A=Accepted" + vbNewLine _
                            + "	100-102  3  Number Modified trans this Segmnt" + vbNewLine _
                            + "	103-105  3  Current Trans this Order         " + vbNewLine _
                            + "	106-108  3  Added   Trans this Order Segment " + vbNewLine _
                            + "	    109  1  Discount code in process        " + vbNewLine _
                            + "	    110  1  Day part code for price strategy" + vbNewLine _
                            + "	    111  1  Location of terminal code       " + vbNewLine _
                            + "	112-116  5  1st  Trans Pointer" + vbNewLine _
                            + "	117-121  5  Last Trans Pointer" + vbNewLine _
                            + "	    122  1  Concurrency flag     ^=Release" + vbNewLine _
                            + "	                                 R=Do not release" + vbNewLine _
                            + "	123-126  4  Time of Tender               HHMM" + vbNewLine _
                            + "	    127  1  Carriage Control  [Z'0D']" + vbNewLine _
                            + "	    128  1  Line Feed         [Z'0A']"

    ''' <summary>
    ''' Transaction record layout in the same column-range format, also ending with CR at 127 and LF
    ''' at 128 for a 128-column record. Overlapping entries are alternatives. The retail version
    ''' reuses 61-68 of the 46-69 modifier area for an 8-character quantity and 69 for the
    ''' scaled-item mark. Columns 103-108 hold a transfer account in the food version, an expiration
    ''' date and mag card flag for credit items, or return, refund and void flags in the retail
    ''' version. The letter codes indented under column 80 are further values of the tender code
    ''' field.
    ''' </summary>
    Dim strTransaccion As String = "	  01-04   4  Record Pointer  &  Sequence   4321 Chs" + vbNewLine _
                                 + "	  05-08   4  Trans Time               HHMM" + vbNewLine _
                                 + "	     09   1  Trans Type Code              " + vbNewLine _
                                 + "	  10-15   6  Date                     MMDDYY" + vbNewLine _
                                 + "	     16   1  Record pointer extension   5 Ch" + vbNewLine _
                                 + "	  17-18   2  Terminal #                     " + vbNewLine _
                                 + "	  19-20   2  Segment  # This Order          " + vbNewLine _
                                 + "	  21-26   6  Order #                        " + vbNewLine _
                                 + "	     27   1  Check #                        " + vbNewLine _
                                 + "	     28   1  s    Sent indicator            " + vbNewLine _
                                 + "	     28   1  h    Advantage item" + vbNewLine _
                                 + "	     29   1  Quantity                       " + vbNewLine _
                                 + "	     30   1  Void / Hold  Indication  [V / H]" + vbNewLine _
                                 + "	  31-35   5  PLU Code                        " + vbNewLine _
                                 + "	     36   1  Discount code" + vbNewLine _
                                 + "	  37-44   8  Item Description" + vbNewLine _
                                 + "	     45   1  Open" + vbNewLine _
                                 + "	  46-69  24  Modifier Descriptions" + vbNewLine _
                                 + "	  61-68   8  Quantity                 qqqqq.qq  (Retail)" + vbNewLine _
                                 + "	     69   1  '#' = Scaled item " + vbNewLine _
                                 + "	  70-77   8  $ AMT  discounted        $$$$$.$$" + vbNewLine _
                                 + "	     78   1  Tax Code" + vbNewLine _
                                 + "	     79   1  Display Status          0=No,  1 Yes" + vbNewLine _
                                 + "	     80   1  Tender Code             0=No,1-5 Yes" + vbNewLine _
                                 + "				G=Generic Inv trans" + vbNewLine _
                                 + "				f Fuel in process" + vbNewLine _
                                 + "				F Fuel completed" + vbNewLine _
                                 + "				U Open department" + vbNewLine _
                                 + "				R UPC  Scan format" + vbNewLine _
                                 + "				b Banking trans" + vbNewLine _
                                 + "	     81   1  Archival Indicator      0=No,  1 Yes" + vbNewLine _
                                 + "	     82   1  Modified Indicator      0=No,  1 Yes" + vbNewLine _
                                 + "	  83-90   8  $ AMT undiscounted       $$$$$.$$" + vbNewLine _
                                 + "	  91-94   4  Primary  Server#" + vbNewLine _
                                 + "	  95-98   4  Current  Server#" + vbNewLine _
                                 + "	 99-102   4  Department code" + vbNewLine _
                                 + "	103-108   6  Transfer account#       | => Food   version" + vbNewLine _
                                 + "	103-106   4  Expiration date (MMYY)           -- Credit item" + vbNewLine _
                                 + "	    108   1  Mag card use flag (2=Yes)        -- Credit item" + vbNewLine _
                                 + "	    106   1    1 =    Returned item  |" + vbNewLine _
                                 + "	    107   1    1      Refunded item  | => Retail version" + vbNewLine _
                                 + "	    108   1    1,2,3  Type void      |" + vbNewLine _
                                 + "	    109   1  Discount code in process" + vbNewLine _
                                 + "	    110   1  Day part code for price strategy" + vbNewLine _
                                 + "	    111   1  Location of terminal code" + vbNewLine _
                                 + "	112-116   5  POINTER  to previous transaction" + vbNewLine _
                                 + "	117-121   5  POINTER  to order record" + vbNewLine _
                                 + "	122-122   1  NEW DAY cycling code [f=forward trans]" + vbNewLine _
                                 + "	123-126   4  Discount pointer  --  Completed trans" + vbNewLine _
                                 + "	123-126   4  'Void' Server/Manager # at time of void" + vbNewLine _
                                 + "	    127   1  Carriage Control         [Z'0D']" + vbNewLine _
                                 + "	    128   1  Line Feed                [Z'0A']"

    ''' <summary>
    ''' Header record layout: open or close state, file name, start time and date, new-day program
    ''' name, auto-close date and time, last order number used, and the last record pointer. Spans
    ''' labelled Open carry no named field. With them, the listed ranges cover every column from 1
    ''' to 126 without gaps, followed by CR at 127 and LF at 128.
    ''' </summary>
    Dim strRec01 As String = "	       01-04   4  Collecter Counter            " + vbNewLine _
                            + "	          05   1         Open" + vbNewLine _
                            + "	       06-10   5  OPEN or CLOSE  Field         " + vbNewLine _
                            + "	       11-21  11  File name                  ORDER   QUE" + vbNewLine _
                            + "	       22-30   9         Open" + vbNewLine _
                            + "	       31-36   6  Time of START              HHMMSS" + vbNewLine _
                            + "	       37-40   4         Open" + vbNewLine _
                            + "	       41-46   6  Date of START              MMDDYY " + vbNewLine _
                            + "	       47-50   4         Open" + vbNewLine _
                            + "	       51-61  11  Name of NEW DAY program    [ARGUS.COM]" + vbNewLine _
                            + "	       62-80             Open" + vbNewLine _
                            + "	       81-86   6  Date of Auto Close         MMDDYY" + vbNewLine _
                            + "	       87-90   4  Time of Auto Close         HHMM" + vbNewLine _
                            + "	       91-100            Open" + vbNewLine _
                            + "	      101-104  4   Last Order# Used" + vbNewLine _
                            + "	      105-120 16         Open" + vbNewLine _
                            + "	      121-125  5   Last Recorded record pointer (EOF rcd)" + vbNewLine _
                            + "	          126  1         Open" + vbNewLine _
                            + "	" + vbNewLine _
                            + "	        127   1  Carriage Control         [Z'0D']" + vbNewLine _
                            + "	        128   1  Line Feed                [Z'0A']"

    ''' <summary>
    ''' Runs once before the form is first shown and starts with the order record layout, the same
    ''' text Button1 brings back.
    ''' </summary>
    Private Sub NQueLayout_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        TextBox1.Text = strRecord
        ' Puts the caret at the start of the text with nothing selected.
        TextBox1.Select(0, 0)
        ' Initial focus goes to Button1 rather than to the text box, which has TabIndex 0. Focus()
        ' is ignored before the form is shown, so the active control is set instead.
        Me.ActiveControl = Button1
    End Sub

    ''' <summary>
    ''' Each button handler replaces the whole content of the one shared text box, so only one
    ''' layout is visible at a time.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        TextBox1.Text = strRecord
    End Sub

    ''' <summary>
    ''' Shows the transaction record layout.
    ''' </summary>
    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        TextBox1.Text = strTransaccion
    End Sub

    ''' <summary>
    ''' Shows the header record layout, including the file name, start stamp and last pointers.
    ''' </summary>
    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        TextBox1.Text = strRec01
    End Sub
End Class
