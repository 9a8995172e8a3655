Option Strict Off
Option Explicit On

''' <summary>
''' Typed view over one company's settings record, held as a 4,000-byte RecordBuffer that the base
''' class holds in _recordBuffer2. Each property reads or writes a fixed byte range: an muOff
''' constant or a literal gives the start, and the width is passed in the accessor. Together the
''' constants, those widths and the record length form the whole layout. No two ranges may overlap,
''' and none may run past byte 4,000. Moving an offset changes which bytes every buffer is read
''' from. Every property implements a member of IMTACENTRecord, so renaming one or changing its type
''' also means changing that interface.
''' </summary>
Friend NotInheritable Class CompanyRecord
    Inherits RecordBase
    Implements DalleNex.IMTACENTRecord

    ' -----------  Private Constants  -----------

    Const mcACENTLen As Integer = 4000

    ' -----------  Constant Offsets -----------

    Const muOffName As Integer = 0
    ''' <summary>
    ''' Start of four 40-byte address lines, 40 to 199. The name before them takes 0 to 39.
    ''' </summary>
    Const muOffAddr1 As Integer = 40
    ''' <summary>
    ''' Eight-byte post code, 200 to 207. The country that follows at the literal 208 has no
    ''' constant of its own.
    ''' </summary>
    Const muOffPostCode As Integer = 200
    ''' <summary>
    ''' Sixty bytes, 288 to 347, for sEMail. The 60 bytes after it belong to sWWW, which addresses
    ''' them with the literal 348 rather than a constant. Moving this offset would therefore not
    ''' move the web address with it, and the two fields could end up overlapping.
    ''' </summary>
    Const muOffCoEMail As Integer = 288
    ''' <summary>
    ''' Exactly 3 bytes remain before muOffCoVatNum at 411, which is the width sECCntry passes. A
    ''' longer country code would overwrite the first byte of the VAT number.
    ''' </summary>
    Const muOffEcCntry As Integer = 408
    ''' <summary>
    ''' sCoVatNum reads 20 bytes from here, and 431 - 411 = 20. The VAT number fills the whole gap
    ''' up to the period-13 flag, with no spare byte.
    ''' </summary>
    Const muOffCoVatNum As Integer = 411
    ''' <summary>
    ''' Starts a tight run from 431 to 439: one-byte flags at 431 and 432, a 3-byte department code
    ''' at 433, a two-byte Short at 436, and one-byte flags at 438 and 439. Nothing in this run can
    ''' grow without moving every offset after it.
    ''' </summary>
    Const muOffCoPeriod13 As Integer = 431
    ''' <summary>
    ''' One byte, read by sOneDept. The 3-byte default department starts on the very next byte, so
    ''' this flag cannot widen unless muOffDefDept moves too.
    ''' </summary>
    Const muOffODeptChr As Integer = 432
    ''' <summary>
    ''' 433 + 3 = 436, where muOffLockDelay begins, so the width of 3 in sDefDept fills the gap
    ''' exactly.
    ''' </summary>
    Const muOffDefDept As Integer = 433
    ''' <summary>
    ''' Start of a Short, so bytes 436 and 437 both belong to it. ReadInt16 takes no width argument,
    ''' so the next offset, 438, depends on the Short's two-byte size rather than on any number
    ''' written in this class.
    ''' </summary>
    Const muOffLockDelay As Integer = 436
    ''' <summary>
    ''' One byte, read by sECCompany. It sits between the lock-delay Short, which ends at 437, and
    ''' the age-type byte at 439.
    ''' </summary>
    Const muOffECCoChr As Integer = 438
    ''' <summary>
    ''' Read by sAgeDayMonth. The separate flags sSLAgeType at 2165 and sPLAgeType at 2166 are
    ''' different bytes, so writing either of them leaves this byte as it was.
    ''' </summary>
    Const muOffAgeType As Integer = 439
    ''' <summary>
    ''' Two 3-element Short arrays sit back to back: SL at 440 and PL at 446. Each is 3 × 2 = 6
    ''' bytes.
    ''' </summary>
    Const muOffSLAge1 As Integer = 440
    ''' <summary>
    ''' 440 + 3 Shorts × 2 bytes = 446. The PL bands therefore sit directly after the SL bands, with
    ''' no gap between them.
    ''' </summary>
    Const muOffPLAge1 As Integer = 446
    ''' <summary>
    ''' Four-byte integer. The PL bands end at 451, and 452 + 4 = 456 is exactly where the period
    ''' start-date block begins.
    ''' </summary>
    Const muOffFiscalEnd As Integer = 452
    ''' <summary>
    ''' Start dates of the financial periods, as a block of 4-byte integers. The block ends where
    ''' muOffFinPerEd begins: 716 - 456 = 260 bytes, or 65 integers. That is 5 years times 13
    ''' periods, matching the year bounds 0 to 4 and the period bounds 1 to 13 that dFinPerSt
    ''' passes.
    ''' </summary>
    Const muOffFinPerSt As Integer = 456
    ''' <summary>
    ''' End dates, in the same 65-integer shape as the start block. 716 + 65 × 4 = 976, which is
    ''' where the first ledger's closed flags begin. If either date block grows, every offset from
    ''' 976 onward must move.
    ''' </summary>
    Const muOffFinPerEd As Integer = 716
    ''' <summary>
    ''' Closed flags, one byte per year and period for each ledger: 5 × 13 = 65 bytes. So the NL,
    ''' SL, PL and CB blocks start 65 apart, at 976, 1041, 1106 and 1171. The last one ends at 1171
    ''' + 65 = 1236, which is muOffNLDate.
    ''' </summary>
    Const muOffNLClosed As Integer = 976
    ''' <summary>
    ''' 976 + 65 = 1041. The closed-flag blocks step by 65 because each slot is one byte. The date
    ''' blocks step by 260 because each slot there is a 4-byte integer.
    ''' </summary>
    Const muOffSLClosed As Integer = 1041
    ''' <summary>
    ''' 1041 + 65 = 1106, the third of the four closed-flag blocks.
    ''' </summary>
    Const muOffPLClosed As Integer = 1106
    ''' <summary>
    ''' 1106 + 65 = 1171, the last closed-flag block. It ends at 1235, the byte just before the NL
    ''' date.
    ''' </summary>
    Const muOffCBClosed As Integer = 1171
    ''' <summary>
    ''' Four-byte integer, 1236 to 1239, read by dNLDate through ReadInt32.
    ''' </summary>
    Const muOffNLDate As Integer = 1236
    ''' <summary>
    ''' 1240 to 1243. Each ledger date has its own 4 bytes, so the three dates are stored and
    ''' changed independently of one another.
    ''' </summary>
    Const muOffSLDate As Integer = 1240
    ''' <summary>
    ''' 1244 to 1247. 1244 + 4 = 1248, where the account block begins, so there are no free bytes
    ''' between the dates and the accounts.
    ''' </summary>
    Const muOffPLDate As Integer = 1244
    ''' <summary>
    ''' Block of twenty-one 4-byte nominal account numbers, 1248 to 1331. Each constant is 4 above
    ''' the one before it. Inserting an account here shifts every later account.
    ''' </summary>
    Const muOffSLAcct As Integer = 1248
    ''' <summary>
    ''' 1252 to 1255, the second account, four above muOffSLAcct.
    ''' </summary>
    Const muOffPLAcct As Integer = 1252
    ''' <summary>
    ''' 1256 to 1259. lUnusedAcct reads and writes these bytes with ReadInt32 and WriteInt32,
    ''' exactly as its neighbours do, so the bytes are occupied.
    ''' </summary>
    Const muOffUnusedAcct As Integer = 1256
    ''' <summary>
    ''' 1260 to 1263, backing lSuspenseAcct.
    ''' </summary>
    Const muOffSuspAcct As Integer = 1260
    ''' <summary>
    ''' 1264 to 1267, backing lRetEarnAcct.
    ''' </summary>
    Const muOffRetEarningsAcct As Integer = 1264
    ''' <summary>
    ''' 1268 to 1271, the slot just before the discount account at 1272.
    ''' </summary>
    Const muOffProfitBFAcct As Integer = 1268
    ''' <summary>
    ''' Backs lDiscGivenSLAcct. The constant and the property are named differently, so trace this
    ''' field by its offset, 1272.
    ''' </summary>
    Const muOffSLPrDACCnt As Integer = 1272
    ''' <summary>
    ''' 1276 to 1279, backing lDiscTakenPLAcct. As at 1272, the property name and the constant name
    ''' do not match, so trace this field by its offset.
    ''' </summary>
    Const muOffPLDiscountAcct As Integer = 1276
    ''' <summary>
    ''' 1280 to 1283, backing lStockAdjAcct.
    ''' </summary>
    Const muOffStkAdjAcct As Integer = 1280
    ''' <summary>
    ''' Backs lSalesAcct at 1284. The property name does not match this constant's name.
    ''' </summary>
    Const muOffSInvAcct As Integer = 1284
    ''' <summary>
    ''' 1288 to 1291, backing lCOGSAcct.
    ''' </summary>
    Const muOffSCOGSAcct As Integer = 1288
    ''' <summary>
    ''' Backs lStockAcct at 1292.
    ''' </summary>
    Const muOffSPLStockAcct As Integer = 1292
    ''' <summary>
    ''' 1296 to 1299, backing lWriteOffAcct.
    ''' </summary>
    Const muOffWriteOffAcct As Integer = 1296
    ''' <summary>
    ''' 1300 to 1303, backing lBankInterestRecAcct. The next three constants back the interest-pay,
    ''' charges and duty accounts, in that order.
    ''' </summary>
    Const muOffIBankIntAcct As Integer = 1300
    ''' <summary>
    ''' 1304 to 1307, backing lBankInterestPayAcct.
    ''' </summary>
    Const muOffEBankIntAcct As Integer = 1304
    ''' <summary>
    ''' 1308 to 1311, backing lBankChargesPayAcct.
    ''' </summary>
    Const muOffEBankChgAcct As Integer = 1308
    ''' <summary>
    ''' 1312 to 1315, backing lBankChqBookDutyAcct.
    ''' </summary>
    Const muOffEBankDutyAcct As Integer = 1312
    ''' <summary>
    ''' 1316 to 1319, backing lPLInvSuspense. It is stored the same way as the accounts around it,
    ''' as a 4-byte integer.
    ''' </summary>
    Const muOffPLInvSusp As Integer = 1316
    ''' <summary>
    ''' 1320 to 1323, backing lODueInterestAcct.
    ''' </summary>
    Const muOffODueIntAcct As Integer = 1320
    ''' <summary>
    ''' 1324 to 1327, backing lProtxCreditCardCommissionsAcct.
    ''' </summary>
    Const muOffCCAcct As Integer = 1324
    ''' <summary>
    ''' 1328 to 1331, the twenty-first slot. 1248 + 21 × 4 = 1332, the first byte past the block.
    ''' </summary>
    Const muOffDCAcct As Integer = 1328
    ''' <summary>
    ''' muOffDCAcct ends at 1331, but this offset is 1356. No property in this class reads or writes
    ''' bytes 1332 to 1355.
    ''' </summary>
    Const muOffLastBackupBatch As Integer = 1356
    ''' <summary>
    ''' Ten 4-byte integers, read through ReadIntField with bounds 1 to 10. 1360 + 10 × 4 = 1400,
    ''' which is where muOffPLDiscNoSplit begins.
    ''' </summary>
    Const muOffSLDiscNoSplit As Integer = 1360
    ''' <summary>
    ''' The second ten-integer list. It uses the same bounds as the SL list, so an index x refers to
    ''' the same position in both lists.
    ''' </summary>
    Const muOffPLDiscNoSplit As Integer = 1400
    ''' <summary>
    ''' Next-number counters, 4 bytes each, 1440 to 1479. The accessors only read and write. Nothing
    ''' in this class advances a counter, so taking a number and storing the next one are separate
    ''' writes by the caller.
    ''' </summary>
    Const muOffNextNLBatNum As Integer = 1440
    ''' <summary>
    ''' Backs lNextSLInvNum at 1444.
    ''' </summary>
    Const muOffNextSINLInv As Integer = 1444
    ''' <summary>
    ''' 1448 to 1451. From 1440 onward the counters step by 4, with no gaps, up to 1480.
    ''' </summary>
    Const muOffNextSLDispNum As Integer = 1448
    ''' <summary>
    ''' 1452 to 1455, backing lNextSONum.
    ''' </summary>
    Const muOffNextSONum As Integer = 1452
    ''' <summary>
    ''' 1456 to 1459, backing lNextPONum.
    ''' </summary>
    Const muOffNextPONum As Integer = 1456
    ''' <summary>
    ''' 1460 to 1463, backing lNextRecTrxID.
    ''' </summary>
    Const muOffNextRecTrxID As Integer = 1460
    ''' <summary>
    ''' 1464 to 1467, backing lNextTrad.
    ''' </summary>
    Const muOffNextTrad As Integer = 1464
    ''' <summary>
    ''' 1468 to 1471, backing lNextGMV.
    ''' </summary>
    Const muOffNextGMV As Integer = 1468
    ''' <summary>
    ''' 1472 to 1475. It holds a count rather than a next number, but it is read and written the
    ''' same way as the counters before it.
    ''' </summary>
    Const muOffQuickJnlCount As Integer = 1472
    ''' <summary>
    ''' 1476 to 1479, the last 4-byte integer in this run.
    ''' </summary>
    Const muOffLastUpgradeBatch As Integer = 1476
    ''' <summary>
    ''' muOffLastUpgradeBatch covers 1476 to 1479. No property in this class reads or writes bytes
    ''' 1480 to 1503, so this field starts at 1504.
    ''' </summary>
    Const muOffAccountantID As Integer = 1504
    ''' <summary>
    ''' A Short, so it covers 1508 and 1509. That leaves the first VAT code free to start at 1510.
    ''' </summary>
    Const muOffBankIndex As Integer = 1508
    ''' <summary>
    ''' Five Short VAT codes, two bytes apart, 1510 to 1519.
    ''' </summary>
    Const muOffVATRCSL As Integer = 1510
    ''' <summary>
    ''' 1512 and 1513, read by iDefVATStd.
    ''' </summary>
    Const muOffVATStd As Integer = 1512
    ''' <summary>
    ''' 1514 and 1515, read by iDefVATZero.
    ''' </summary>
    Const muOffVATZero As Integer = 1514
    ''' <summary>
    ''' 1516 and 1517. These are the bytes that iDefVATExempt reads and writes, whatever the
    ''' spelling of the names.
    ''' </summary>
    Const muOffVATExempty As Integer = 1516
    ''' <summary>
    ''' 1518 and 1519, the last of the five codes. 1518 + 2 = 1520, where the Single tolerance
    ''' starts.
    ''' </summary>
    Const muOffVATOScope As Integer = 1518
    ''' <summary>
    ''' Four-byte Single, 1520 to 1523. The one-byte VAT flag follows at 1524.
    ''' </summary>
    Const muOffVATTol As Integer = 1520
    ''' <summary>
    ''' One byte, read by sUseVAT. The Single at 1520 ends at 1523, so this flag starts on the next
    ''' byte.
    ''' </summary>
    Const muOffUSEVAT As Integer = 1524
    ''' <summary>
    ''' Three bytes, 1525 to 1527. They sit between the one-byte flag at 1524 and the 4-byte date at
    ''' 1528.
    ''' </summary>
    Const muOffLastAudWho As Integer = 1525
    ''' <summary>
    ''' Audit fields: a 4-byte date at 1528, then four 4-byte account and batch bounds, 1532 to
    ''' 1547.
    ''' </summary>
    Const muOffLastAudDate As Integer = 1528
    ''' <summary>
    ''' 1532 to 1535, backing lLstAudBegAcct. The end bound is stored separately, and nothing in
    ''' this class checks that the begin value is not above the end value.
    ''' </summary>
    Const muOffLstAudBegAcct As Integer = 1532
    ''' <summary>
    ''' 1536 to 1539, backing lLstAudEndAcct.
    ''' </summary>
    Const muOffLstAudEndAcct As Integer = 1536
    ''' <summary>
    ''' 1540 to 1543, backing lLstAudBegBatch. As with the account bounds, begin and end are two
    ''' independent integers.
    ''' </summary>
    Const muOffLstAudBegBatch As Integer = 1540
    ''' <summary>
    ''' 1544 to 1547, backing lLstAudEndBatch. The run of one-byte flags starts on the next byte.
    ''' </summary>
    Const muOffLstAudEndBatch As Integer = 1544
    ''' <summary>
    ''' From 1548 to 1609 every offset is one byte after the one before it, and each is a one-byte
    ''' string flag. Inserting a field anywhere in this run means moving every constant after it.
    ''' </summary>
    Const muOffInvPostStockCost As Integer = 1548
    ''' <summary>
    ''' 1549, backing sShowMargin.
    ''' </summary>
    Const muOffShowMargin As Integer = 1549
    ''' <summary>
    ''' 1550, backing sCWO.
    ''' </summary>
    Const muOffCWO As Integer = 1550
    ''' <summary>
    ''' 1551, backing sCashAcc.
    ''' </summary>
    Const muOffCashAcc As Integer = 1551
    ''' <summary>
    ''' 1552 and the next byte, 1553, hold two separate VAT display flags, sShowVAT and sLineVAT.
    ''' Writing one leaves the other unchanged.
    ''' </summary>
    Const muOffShowVAT As Integer = 1552
    Const muOffLineVAT As Integer = 1553
    ''' <summary>
    ''' 1554, backing sChqTextType.
    ''' </summary>
    Const muOffChqTextType As Integer = 1554
    ''' <summary>
    ''' 1555, backing sUseChqWriter. The byte at 3642, read by sCISUseChqWriter, is a different
    ''' byte, so each flag is set on its own.
    ''' </summary>
    Const muOffUseChqWriter As Integer = 1555
    ''' <summary>
    ''' The four ledger mode flags fill 1556 to 1559, one byte each, in the order NL, SL, PL, CB.
    ''' </summary>
    Const muOffNLMode As Integer = 1556
    Const muOffSLMode As Integer = 1557
    Const muOffPLMode As Integer = 1558
    Const muOffCBMode As Integer = 1559
    ''' <summary>
    ''' 1560, backing sCostType.
    ''' </summary>
    Const muOffCostType As Integer = 1560
    ''' <summary>
    ''' 1561, backing sNegBackAlt.
    ''' </summary>
    Const muOffNegBackAlt As Integer = 1561
    ''' <summary>
    ''' 1562, the last one-byte flag before the 3-byte salesperson code at 1563.
    ''' </summary>
    Const muOffIrishSDisc As Integer = 1562
    ''' <summary>
    ''' Three bytes, 1563 to 1565, so the next flag, muOffConsolidated, is at 1566 rather than 1564.
    ''' </summary>
    Const muOffDefSlsp As Integer = 1563
    ''' <summary>
    ''' 1563 + 3 = 1566. The one-byte run resumes here and continues without gaps to 1609.
    ''' </summary>
    Const muOffConsolidated As Integer = 1566
    ''' <summary>
    ''' 1567, backing sPrtNow. sPOPrtNow is a separate byte at 2178.
    ''' </summary>
    Const muOffPrtNow As Integer = 1567
    Const muOffMRP As Integer = 1568
    Const muOffSOForceMarketCode As Integer = 1569
    ''' <summary>
    ''' The three flags at 1570 to 1572 are single bytes. They are distinct from the three 4-byte
    ''' ledger dates at 1236 to 1247, and a write to one never touches the other.
    ''' </summary>
    Const muOffSetNLDate As Integer = 1570
    Const muOffSetSLDate As Integer = 1571
    Const muOffSetPLDate As Integer = 1572
    ''' <summary>
    ''' 1573, backing sShowCueCards.
    ''' </summary>
    Const muOffShowCueCards As Integer = 1573
    ''' <summary>
    ''' 1574, read by sEnterMovesBetweenFields.
    ''' </summary>
    Const muOffMovesBtwnFlds As Integer = 1574
    ''' <summary>
    ''' 1575 to 1577 hold three separate warning flags, for save, edit and delete.
    ''' </summary>
    Const muOffWarnOnSave As Integer = 1575
    Const muOffWarnOnEdit As Integer = 1576
    Const muOffWarnOnDelete As Integer = 1577
    ''' <summary>
    ''' 1578, backing sShow2DecInSummary.
    ''' </summary>
    Const muOffShow2DecInSummary As Integer = 1578
    Const muOffQuickReports As Integer = 1579
    Const muOffUserWelcomed As Integer = 1580
    ''' <summary>
    ''' 1581, backing sUseIR35. The Single percentage that sngIR35AllowPerc reads is a separate
    ''' field at 1736.
    ''' </summary>
    Const muOffUseIR35 As Integer = 1581
    Const muOffDispLists As Integer = 1582
    Const muOffAutoRefresh As Integer = 1583
    Const muOffDisplayToolBar As Integer = 1584
    Const muOffEnableSysEvents As Integer = 1585
    Const muOffShowFullDblEntryInDrillDown As Integer = 1586
    ''' <summary>
    ''' 1587 to 1589 hold three date-format bytes: century, style and delimiter.
    ''' </summary>
    Const muOffCentury As Integer = 1587
    Const muOffDateStyle As Integer = 1588
    Const muOffDelim As Integer = 1589
    ''' <summary>
    ''' 1590, backing sFinYearType.
    ''' </summary>
    Const muOffFinYearType As Integer = 1590
    Const muOffPrintHeadType As Integer = 1591
    ''' <summary>
    ''' 1592, backing sIsSampleData.
    ''' </summary>
    Const muOffIsSampleData As Integer = 1592
    Const muOffUsePlus4Tab As Integer = 1593
    Const muOffEnableSounds As Integer = 1594
    Const muOffShowToDoOnStartUp As Integer = 1595
    Const muOffAutoAllocInvPmt As Integer = 1596
    ''' <summary>
    ''' 1597 and 1598 are two separate bytes, for the base-currency and alternate-currency settings.
    ''' </summary>
    Const muOffIrishBaseCurrency As Integer = 1597
    Const muOffIrishShowAltCurrency As Integer = 1598
    Const muOffAutoDeleteOrdersOnPosting As Integer = 1599
    Const muOffStartFullScreen As Integer = 1600
    ''' <summary>
    ''' 1601 and 1602 hold the SO and PO analysis flags, one byte each.
    ''' </summary>
    Const muOffSOAnaProdCode As Integer = 1601
    Const muOffPOAnaProdCode As Integer = 1602
    Const muOffAutoFixTB As Integer = 1603
    ''' <summary>
    ''' 1604, backing sUseGMV. The GMV counter that lNextGMV reads is the 4-byte integer at 1468.
    ''' </summary>
    Const muOffUseGMV As Integer = 1604
    Const muOffBOCost As Integer = 1605
    Const muOffXMLOrders As Integer = 1606
    Const muOffSendXMLAsHTML As Integer = 1607
    ''' <summary>
    ''' 1608, backing sDiscExt.
    ''' </summary>
    Const muOffDiscExt As Integer = 1608
    ''' <summary>
    ''' 1609, the last byte of the one-byte run. Two Shorts begin at 1610.
    ''' </summary>
    Const muOffShowDiscProd As Integer = 1609
    ''' <summary>
    ''' Two Shorts, 1610 and 1612. The price names start at 1614.
    ''' </summary>
    Const muOffSONumCopies As Integer = 1610
    ''' <summary>
    ''' 1612 and 1613. The price names begin on the next byte.
    ''' </summary>
    Const muOffPONumCopies As Integer = 1612
    ''' <summary>
    ''' Three 20-byte names, read through ReadStringField. 1614 + 3 × 20 = 1674.
    ''' </summary>
    Const muOffPriceName As Integer = 1614
    ''' <summary>
    ''' A Short, 1674 and 1675, so the invoice flags begin at 1676.
    ''' </summary>
    Const muOffPriceDecPlaces As Integer = 1674
    ''' <summary>
    ''' Start of eight one-byte invoice flags, 1676 to 1683.
    ''' </summary>
    Const muOffInvDefaultType As Integer = 1676
    Const muOffInvAllowDisc As Integer = 1677
    Const muOffInvAutoPost As Integer = 1678
    Const muOffInvPrtBoxes As Integer = 1679
    Const muOffInvPrtCWOInfo As Integer = 1680
    Const muOffInvPrtServItemCodes As Integer = 1681
    Const muOffInvPrtServVATRates As Integer = 1682
    Const muOffInvPrtGoodsItemCodes As Integer = 1683
    ''' <summary>
    ''' A Short, 1684 and 1685, which breaks the run of one-byte invoice flags. That is why the next
    ''' flag is at 1686 rather than 1685.
    ''' </summary>
    Const muOffInvPrtLinesPerPage As Integer = 1684
    ''' <summary>
    ''' One byte at 1686, straight after the two-byte lines-per-page value.
    ''' </summary>
    Const muOffInvPrtGoodsVATRates As Integer = 1686
    ''' <summary>
    ''' 1687 to 1691 hold five one-byte currency settings: two symbols, then three show flags.
    ''' </summary>
    Const muOffCurrLocalSymbol As Integer = 1687
    Const muOffCurrEuroSymbol As Integer = 1688
    Const muOffCurrShowSOOrders As Integer = 1689
    Const muOffCurrShowSLStmt As Integer = 1690
    Const muOffCurrShowPLRemit As Integer = 1691
    ''' <summary>
    ''' A Short, 1692 and 1693.
    ''' </summary>
    Const muOffStmtBBFDays As Integer = 1692
    ''' <summary>
    ''' 1694 to 1700 hold seven one-byte statement settings. Each is read by its own sStmt property.
    ''' </summary>
    Const muOffStmtAgeType As Integer = 1694
    Const muOffStmtAgeMonthIdent As Integer = 1695
    Const muOffStmtIncZBalTrx As Integer = 1696
    Const muOffStmtIncCustPmts As Integer = 1697
    Const muOffStmtIncCRBal As Integer = 1698
    Const muOffStmtExcLowBal As Integer = 1699
    Const muOffStmtShowAsBBF As Integer = 1700
    ''' <summary>
    ''' Three bytes, 1701 to 1703. This keeps the Decimal that follows aligned at 1704.
    ''' </summary>
    Const muOffStmtReserved As Integer = 1701
    ''' <summary>
    ''' Decimal slot. The next field starts at 1712, so ReadDecimal and WriteDecimal have 8 bytes
    ''' here. Every Decimal offset in this record has the same 8-byte spacing: 1704, 1776, 2184,
    ''' 3328 and 3652. A wider Decimal encoding would overlap the field after each one.
    ''' </summary>
    Const muOffStmtLowBalAmt As Integer = 1704
    ''' <summary>
    ''' Four Shorts, 1712 to 1719, indexed from 0. muOffBankRecGroupRec follows at 1720.
    ''' </summary>
    Const muOffStmtAgeDays As Integer = 1712
    ''' <summary>
    ''' 1720 to 1722 hold three bank reconciliation flags, one byte each.
    ''' </summary>
    Const muOffBankRecGroupRec As Integer = 1720
    Const muOffBankRecGroupPmt As Integer = 1721
    Const muOffBankRecAutoSort As Integer = 1722
    ''' <summary>
    ''' 1723 to 1726 hold four one-byte reminder flags. Each has a matching Short day count at 1728
    ''' to 1734, in the same order.
    ''' </summary>
    Const muOffRemindToDoStatus As Integer = 1723
    Const muOffRemindSalesInv As Integer = 1724
    Const muOffRemindPurchInv As Integer = 1725
    Const muOffRemindRecurTrn As Integer = 1726
    ''' <summary>
    ''' 1727, backing sAssemblyCost. It sits between the reminder flags and the reminder day counts.
    ''' </summary>
    Const muOffAssemblyCost As Integer = 1727
    ''' <summary>
    ''' Four Short day counts, 1728 to 1735. muOffIR35AllowPerc starts at 1736.
    ''' </summary>
    Const muOffRemindToDoDays As Integer = 1728
    ''' <summary>
    ''' 1730 and 1731, the sales reminder day count.
    ''' </summary>
    Const muOffRemindSalesDays As Integer = 1730
    ''' <summary>
    ''' 1732 and 1733, the purchase reminder day count.
    ''' </summary>
    Const muOffRemindPurchDays As Integer = 1732
    ''' <summary>
    ''' 1734 and 1735. The Single at 1736 follows.
    ''' </summary>
    Const muOffRemindRecurDays As Integer = 1734
    ''' <summary>
    ''' Four-byte Single, 1736 to 1739.
    ''' </summary>
    Const muOffIR35AllowPerc As Integer = 1736
    ''' <summary>
    ''' A Short, 1740 and 1741.
    ''' </summary>
    Const muOffVATReporting As Integer = 1740
    ''' <summary>
    ''' A Short, 1742 and 1743, read by iODStop.
    ''' </summary>
    Const muOffODueStop As Integer = 1742
    ''' <summary>
    ''' Four-byte integer, 1744 to 1747, read by lRptRefresh.
    ''' </summary>
    Const muOffRptRefreshBatch As Integer = 1744
    ''' <summary>
    ''' Three Shorts, read through ReadShortField with bounds 1 to 3.
    ''' </summary>
    Const muOffDefaults625 As Integer = 1748
    ''' <summary>
    ''' A Short at 1754, then a 4-byte integer at 1756 and a 12-byte string at 1760 to 1771.
    ''' </summary>
    Const muOffNumUsers As Integer = 1754
    ''' <summary>
    ''' 1756 to 1759, backing lSerial.
    ''' </summary>
    Const muOffSerialNum As Integer = 1756
    ''' <summary>
    ''' Twelve bytes, read by sHashNum. 1760 + 12 = 1772.
    ''' </summary>
    Const muOffHashNum As Integer = 1760
    ''' <summary>
    ''' Four-byte integer, 1772 to 1775, read by dExpires. The Decimal turnover starts at 1776.
    ''' </summary>
    Const muOffDateExpires As Integer = 1772
    ''' <summary>
    ''' Eight-byte Decimal, 1776 to 1783.
    ''' </summary>
    Const muOffCurTurnOver As Integer = 1776
    ''' <summary>
    ''' Ten bytes, 1784 to 1793. The 40-byte name that follows runs to 1833.
    ''' </summary>
    Const muOffUnlocking As Integer = 1784
    ''' <summary>
    ''' 1784 + 10 = 1794, so the 10-byte unlocking string fills the gap exactly.
    ''' </summary>
    Const muOffLiName As Integer = 1794
    ''' <summary>
    ''' One byte at 1834. The 40-byte name before it ends at 1833.
    ''' </summary>
    Const muOffMultiBooks As Integer = 1834
    ''' <summary>
    ''' One byte at 1835. The GUID starts on the next byte.
    ''' </summary>
    Const muOffLevel As Integer = 1835
    ''' <summary>
    ''' Forty bytes, 1836 to 1875. Then come a 20-byte ID to 1895, a Short at 1896 and two 3-byte
    ''' strings to 1903.
    ''' </summary>
    Const muOffGUID As Integer = 1836
    ''' <summary>
    ''' Twenty bytes, 1876 to 1895, read by sClientID.
    ''' </summary>
    Const muOffClientID As Integer = 1876
    ''' <summary>
    ''' A Short at 1896 and 1897.
    ''' </summary>
    Const muOffCountryCode As Integer = 1896
    ''' <summary>
    ''' Three bytes, read by sProgVer.
    ''' </summary>
    Const muOffProgVer As Integer = 1898
    ''' <summary>
    ''' Three bytes, 1901 to 1903. The seven 4-byte integers begin at 1904.
    ''' </summary>
    Const muOffDataVer As Integer = 1901
    ''' <summary>
    ''' Seven 4-byte integers from 1904 to 1931. The flag muOffConsolRePost follows at 1932.
    ''' </summary>
    Const muOffLastBackup As Integer = 1904
    ''' <summary>
    ''' 1908 to 1911, backing lCompID.
    ''' </summary>
    Const muOffCompID As Integer = 1908
    ''' <summary>
    ''' 1912 to 1915, backing dLastConsol.
    ''' </summary>
    Const muOffLastConsol As Integer = 1912
    ''' <summary>
    ''' 1916 to 1919, backing lLastConvBatch.
    ''' </summary>
    Const muOffLastConvBatch As Integer = 1916
    ''' <summary>
    ''' 1920 to 1923, backing lLastEuroConvBatch.
    ''' </summary>
    Const muOffLastEuroConvBatch As Integer = 1920
    ''' <summary>
    ''' 1924 to 1927, backing lLastEuroConvSONum.
    ''' </summary>
    Const muOffLastEuroConvSONum As Integer = 1924
    ''' <summary>
    ''' 1928 to 1931, the seventh and last integer of the group.
    ''' </summary>
    Const muOffLastEuroConvPONum As Integer = 1928
    ''' <summary>
    ''' One byte at 1932, between the last integer and the 13-byte string at 1933.
    ''' </summary>
    Const muOffConsolRePost As Integer = 1932
    ''' <summary>
    ''' Backs sConvertedFrom: thirteen bytes, 1933 to 1945. That width is what separates it from
    ''' muOffBackUpHDAuto at 1946.
    ''' </summary>
    Const muOffMultiCurr As Integer = 1933
    ''' <summary>
    ''' One byte at 1946. It sits between the 13-byte string, which ends at 1945, and the 200-byte
    ''' path at 1947.
    ''' </summary>
    Const muOffBackUpHDAuto As Integer = 1946
    ''' <summary>
    ''' 200-byte path, 1947 to 2146. It is directly followed by the flag at 2147.
    ''' </summary>
    Const muOffBackUpHDPath As Integer = 1947
    ''' <summary>
    ''' 1947 + 200 = 2147. The five flags at 2147 to 2151 follow one byte apart.
    ''' </summary>
    Const muOffBackUpHDPrompt As Integer = 2147
    Const muOffBackUpHDCompress As Integer = 2148
    Const muOffBackUpFDAuto As Integer = 2149
    ''' <summary>
    ''' 2150, backing sFixECVatRet.
    ''' </summary>
    Const muOffFixECVatRet As Integer = 2150
    ''' <summary>
    ''' 2151, the last flag before the Short at 2152.
    ''' </summary>
    Const muOffCheckBlankAddress As Integer = 2151
    ''' <summary>
    ''' A Short at 2152. After it come two one-byte flags at 2154 and 2155, then two Shorts at 2156
    ''' and 2158.
    ''' </summary>
    Const muOffBackUpFDDays As Integer = 2152
    ''' <summary>
    ''' One byte at 2154.
    ''' </summary>
    Const muOffBackUpFDDrive As Integer = 2154
    ''' <summary>
    ''' One byte at 2155.
    ''' </summary>
    Const muOffBackUpFDCompress As Integer = 2155
    ''' <summary>
    ''' A Short, 2156 and 2157.
    ''' </summary>
    Const muOffFirstDayOfWeek As Integer = 2156
    ''' <summary>
    ''' A Short, 2158 and 2159.
    ''' </summary>
    Const muOffRemPrtLinesPerPage As Integer = 2158
    ''' <summary>
    ''' 2160 to 2167 hold eight one-byte flags. Each is read by its own property, from
    ''' sShowDRANOVANForms to sUseOldRecon.
    ''' </summary>
    Const muOffShowDRANOVANForms As Integer = 2160
    Const muOffShowSageForms As Integer = 2161
    Const muOffShowIntrastat As Integer = 2162
    Const muOffEuroFieldsSet As Integer = 2163
    Const muOffDefInvContact As Integer = 2164
    Const muOffSLAgeType As Integer = 2165
    Const muOffPLAgeType As Integer = 2166
    Const muOffUseOldRecon As Integer = 2167
    ''' <summary>
    ''' Four-byte counter, 2168 to 2171. As with the counters at 1440, the accessors only read and
    ''' write it. Nothing here advances it.
    ''' </summary>
    Const muOffNextNoteID As Integer = 2168
    ''' <summary>
    ''' Four-byte counter, 2172 to 2175, read and written with no increment in this class.
    ''' </summary>
    Const muOffNextCallID As Integer = 2172
    ''' <summary>
    ''' 2176 to 2183 hold eight more one-byte flags.
    ''' </summary>
    Const muOffInvPaperType As Integer = 2176
    Const muOffStmtPaperType As Integer = 2177
    Const muOffPOPrtNow As Integer = 2178
    Const muOffOverallDisc As Integer = 2179
    Const muOffEnableProjectCosting As Integer = 2180
    Const muOffMultiDisc As Integer = 2181
    Const muOffODueOperationMode As Integer = 2182
    Const muOffODuePrintNoticeOn As Integer = 2183
    ''' <summary>
    ''' Eight-byte Decimal, 2184 to 2191.
    ''' </summary>
    Const muOffODueMinOSBal As Integer = 2184
    ''' <summary>
    ''' A Short at 2192 and 2193. The 198-byte notice text starts at 2194.
    ''' </summary>
    Const muOffODueDefTerms As Integer = 2192
    ''' <summary>
    ''' 198-byte notice text, 2194 to 2391. It ends just before the Single at muOffMinMargPerc.
    ''' </summary>
    Const muOffODueNoticeText As Integer = 2194
    ''' <summary>
    ''' Four-byte Single, 2392 to 2395.
    ''' </summary>
    Const muOffMinMargPerc As Integer = 2392
    ''' <summary>
    ''' 2396 to 2399 hold four one-byte flags, after the Single that ends at 2395.
    ''' </summary>
    Const muOffOpBalDef As Integer = 2396
    Const muOffPOCostingType As Integer = 2397
    Const muOffReptDefNoteType As Integer = 2398
    Const muOffIntelliRange As Integer = 2399
    ''' <summary>
    ''' Twenty bytes, 2400 to 2419.
    ''' </summary>
    Const muOffCoRegNum As Integer = 2400
    ''' <summary>
    ''' One byte at 2420. It sits between the 20-byte registration number, which ends at 2419, and
    ''' the e-mail address flags that start at 2421.
    ''' </summary>
    Const muOffPODescPrintMode As Integer = 2420
    ''' <summary>
    ''' Six one-byte e-mail address flags, 2421 to 2426. The properties are named sDocEmailAddr*,
    ''' not after these constants.
    ''' </summary>
    Const muOffSOEmailAddrQuo As Integer = 2421
    Const muOffSOEmailAddrPro As Integer = 2422
    Const muOffSOEmailAddrAck As Integer = 2423
    Const muOffSOEmailAddrInv As Integer = 2424
    Const muOffSOEmailAddrStm As Integer = 2425
    Const muOffPOEmailAddrPur As Integer = 2426
    ''' <summary>
    ''' 2427 to 2430 hold four one-byte flags.
    ''' </summary>
    Const muOffAutoStockOption As Integer = 2427
    Const muOffExplodeAssembly As Integer = 2428
    Const muOffFixVatECSLDate As Integer = 2429
    Const muOffWarnOnLowMargin As Integer = 2430
    ''' <summary>
    ''' Three 20-byte descriptions, read through ReadStringField.
    ''' </summary>
    Const muOffProjAnalDesc As Integer = 2431
    ''' <summary>
    ''' 2491 to 2498 hold eight one-byte flags. The first of them is read by
    ''' sEmailDisableResolveName, whose name has no SO prefix.
    ''' </summary>
    Const muOffSOEmailDisableResolveName As Integer = 2491
    Const muOffPrintCOPYWatermark As Integer = 2492
    Const muOffSOAllowPartialShipTextEdit As Integer = 2493
    Const muOffEnableProjectCostingVATSupport As Integer = 2494
    Const muOffShowBSDStationery As Integer = 2495
    Const muOffAllowInvoicingCompletedPOs As Integer = 2496
    Const muOffAllowReceivingCompletedPOs As Integer = 2497
    Const muOffPrintFrom611Dest As Integer = 2498
    ''' <summary>
    ''' A 20-byte name, 2499 to 2518, then an 80-byte URL, 2519 to 2598.
    ''' </summary>
    Const muOffRetailGrossPriceName As Integer = 2499
    ''' <summary>
    ''' Eighty bytes, read by sRSSFeedURL.
    ''' </summary>
    Const muOffRSSFeedURL As Integer = 2519
    ''' <summary>
    ''' 2599 to 2604 hold six one-byte flags: three for SL receipts, then three for PL payments, in
    ''' matching order.
    ''' </summary>
    Const muOffSLRecAutoAlloc As Integer = 2599
    Const muOffSLRecDefaultAllocOption As Integer = 2600
    Const muOffSLRecOnDblClickOption As Integer = 2601
    Const muOffPLPmtAutoAlloc As Integer = 2602
    Const muOffPLPmtDefaultAllocOption As Integer = 2603
    Const muOffPLPmtOnDblClickOption As Integer = 2604
    ''' <summary>
    ''' Three 20-byte descriptions, the same shape as the project analysis descriptions at 2431.
    ''' </summary>
    Const muOffFixedAssetAnalDesc As Integer = 2605
    ''' <summary>
    ''' One byte at 2665, after the fixed-asset descriptions end at 2664.
    ''' </summary>
    Const muOffDRANOVANNav As Integer = 2665
    ''' <summary>
    ''' 2666 and 2667 are two one-byte flags.
    ''' </summary>
    Const muOffCISEnabled As Integer = 2666
    Const muOffCISCoStatus As Integer = 2667
    ''' <summary>
    ''' Ten bytes, 2668 to 2677. The AO reference parts start at 2678.
    ''' </summary>
    Const muOffCISUTR As Integer = 2668
    ''' <summary>
    ''' Three bytes, 2678 to 2680.
    ''' </summary>
    Const muOffCISAORefPt1 As Integer = 2678
    ''' <summary>
    ''' One byte, 2681.
    ''' </summary>
    Const muOffCISAORefPt2 As Integer = 2681
    ''' <summary>
    ''' Eight bytes, 2682 to 2689.
    ''' </summary>
    Const muOffCISAORefPt3 As Integer = 2682
    ''' <summary>
    ''' The AO reference parts come first, then the combined form here. 2678 + 3 + 1 + 8 = 2690, so
    ''' the combined form starts right after part 3.
    ''' </summary>
    Const muOffCISAORef As Integer = 2690
    ''' <summary>
    ''' Three bytes, 2703 to 2705. They follow the 13-byte combined AO reference, which ends at
    ''' 2702.
    ''' </summary>
    Const muOffCISERRefPt1 As Integer = 2703
    ''' <summary>
    ''' Ten bytes, 2706 to 2715.
    ''' </summary>
    Const muOffCISERRefPt2 As Integer = 2706
    ''' <summary>
    ''' The ER parts are 3 and 10 bytes: 2703 + 3 + 10 = 2716. The 14-byte combined form then runs
    ''' to 2729, just before muOffCISFixUpCent at 2730.
    ''' </summary>
    Const muOffCISERRef As Integer = 2716
    ''' <summary>
    ''' One byte at 2730.
    ''' </summary>
    Const muOffCISFixUpCent As Integer = 2730
    ''' <summary>
    ''' One byte at 2731. sCISUnused reads and writes it like any other flag.
    ''' </summary>
    Const muOffCISUnused As Integer = 2731
    ''' <summary>
    ''' Four-byte integer, 2732 to 2735.
    ''' </summary>
    Const muOffCISNLLiability As Integer = 2732
    ''' <summary>
    ''' E-submission contact block: 20, 20, 35, 35, 20 and 60 bytes, 2736 to 2925.
    ''' </summary>
    Const muOffCISeSubUserID As Integer = 2736
    ''' <summary>
    ''' 2756 to 2775, 20 bytes.
    ''' </summary>
    Const muOffCISeSubPassword As Integer = 2756
    ''' <summary>
    ''' 2776 to 2810, 35 bytes.
    ''' </summary>
    Const muOffCISeSubForename As Integer = 2776
    ''' <summary>
    ''' 2811 to 2845, 35 bytes.
    ''' </summary>
    Const muOffCISeSubSurname As Integer = 2811
    ''' <summary>
    ''' 2846 to 2865, 20 bytes.
    ''' </summary>
    Const muOffCISeSubTelNo As Integer = 2846
    ''' <summary>
    ''' 2866 to 2925, 60 bytes.
    ''' </summary>
    Const muOffCISeSubEmail As Integer = 2866
    ''' <summary>
    ''' One byte at 2926, between the e-submission block and the first 200-byte URL.
    ''' </summary>
    Const muOffMappingOn As Integer = 2926
    ''' <summary>
    ''' Two 200-byte URLs, 2927 to 3126 and 3127 to 3326.
    ''' </summary>
    Const muOffLocateURL As Integer = 2927
    ''' <summary>
    ''' 2927 + 200 = 3127, so the two URLs are back to back.
    ''' </summary>
    Const muOffRouteURL As Integer = 3127
    ''' <summary>
    ''' One byte at 3327, after the second URL ends at 3326.
    ''' </summary>
    Const muOffEnableRCSL As Integer = 3327
    ''' <summary>
    ''' Eight-byte Decimal, 3328 to 3335.
    ''' </summary>
    Const muOffRCSLDeminimisLimit As Integer = 3328
    ''' <summary>
    ''' One byte at 3336.
    ''' </summary>
    Const muOffSO611ShowProdDetails As Integer = 3336
    ''' <summary>
    ''' One byte at 3337.
    ''' </summary>
    Const muOffProtxEnabled As Integer = 3337
    ''' <summary>
    ''' Twenty-one bytes, 3338 to 3358. Then a 60-byte e-mail, 3359 to 3418.
    ''' </summary>
    Const muOffProtxVendorID As Integer = 3338
    ''' <summary>
    ''' 3338 + 21 = 3359. Sixty bytes, 3359 to 3418.
    ''' </summary>
    Const muOffProtxEmail As Integer = 3359
    ''' <summary>
    ''' One byte at 3419, just before the 4-byte currency string.
    ''' </summary>
    Const muOffProtxCV2Enabled As Integer = 3419
    ''' <summary>
    ''' Four bytes, 3420 to 3423. The eVAT block begins at 3424.
    ''' </summary>
    Const muOffProtxCurrency As Integer = 3420
    ''' <summary>
    ''' The eVAT contact block has the same widths as the CIS e-submission block: 20, 20, 35, 35, 20
    ''' and 60 bytes, 3424 to 3613. It is followed by a 3-byte branch number and an 8-byte post
    ''' code, ending at 3624.
    ''' </summary>
    Const muOffeVATUserID As Integer = 3424
    ''' <summary>
    ''' 3444 to 3463, 20 bytes.
    ''' </summary>
    Const muOffeVATPassword As Integer = 3444
    ''' <summary>
    ''' 3464 to 3498, 35 bytes.
    ''' </summary>
    Const muOffeVATForename As Integer = 3464
    ''' <summary>
    ''' 3499 to 3533, 35 bytes.
    ''' </summary>
    Const muOffeVATSurname As Integer = 3499
    ''' <summary>
    ''' 3534 to 3553, 20 bytes.
    ''' </summary>
    Const muOffeVATTelNo As Integer = 3534
    ''' <summary>
    ''' 3554 to 3613, 60 bytes.
    ''' </summary>
    Const muOffeVATEmail As Integer = 3554
    ''' <summary>
    ''' Three bytes, 3614 to 3616.
    ''' </summary>
    Const muOffeVATBranchNo As Integer = 3614
    ''' <summary>
    ''' Eight bytes, 3617 to 3624.
    ''' </summary>
    Const muOffeVATPostCode As Integer = 3617
    ''' <summary>
    ''' One byte at 3625.
    ''' </summary>
    Const muOffBackupWarningEnabled As Integer = 3625
    ''' <summary>
    ''' One byte at 3626. Because the next Short starts at 3628, byte 3627 is left unaddressed.
    ''' </summary>
    Const muOffBackupAutoDocLib As Integer = 3626
    ''' <summary>
    ''' sBackupAutoDocLib is one byte at 3626, and this Short starts at 3628. Byte 3627 is not read
    ''' or written by any property here.
    ''' </summary>
    Const muOffBackupWarningDays As Integer = 3628
    ''' <summary>
    ''' Twelve bytes, 3630 to 3641.
    ''' </summary>
    Const muOffDUNSNumber As Integer = 3630
    ''' <summary>
    ''' Despite its name, this byte is read and written by sCISUseChqWriter. Likewise
    ''' muOffUNUSED3643 backs sShow052DblEntryAdj. Reusing either byte for another field would give
    ''' two properties the same storage.
    ''' </summary>
    Const muOffUNUSED3642 As Integer = 3642
    ''' <summary>
    ''' One byte at 3643, read by sShow052DblEntryAdj.
    ''' </summary>
    Const muOffUNUSED3643 As Integer = 3643
    ''' <summary>
    ''' 3644 to 3647 hold four one-byte flags.
    ''' </summary>
    Const muOffAddressCompressionMode As Integer = 3644
    Const muOffCWODefPmtMethod As Integer = 3645
    Const muOffeVATECSLApplyStrictValid As Integer = 3646
    Const muOffVATScheme As Integer = 3647
    ''' <summary>
    ''' A Short, 3648 and 3649.
    ''' </summary>
    Const muOffVATFlatAssetCount As Integer = 3648
    ''' <summary>
    ''' The Short at muOffVATFlatAssetCount covers 3648 and 3649. Bytes 3650 and 3651 are not
    ''' addressed by any property, and the Decimal starts at 3652.
    ''' </summary>
    Const muOffVATFlatRateAssetThreshold As Integer = 3652
    ''' <summary>
    ''' Start of the eleven-Short rate array read by iRTDVATRates, 3660 to 3681.
    ''' </summary>
    Const muOffRTDRates As Integer = 3660
    ''' <summary>
    ''' 3682 to 3703 hold twenty-two one-byte flags: three general ones, eight customer defaults
    ''' from 3685, six supplier defaults from 3693 and five product defaults from 3699.
    ''' </summary>
    Const muOffExcelIntegration As Integer = 3682
    Const muOffCreditStop As Integer = 3683
    Const muOffDisablePacioliLoginOverride As Integer = 3684
    ''' <summary>
    ''' 3685, the first of eight customer-default bytes that run to 3692.
    ''' </summary>
    Const muOffCustDefValediction As Integer = 3685
    Const muOffCustDefPrice As Integer = 3686
    Const muOffCustDefStatements As Integer = 3687
    Const muOffCustDefDynamicDiscount As Integer = 3688
    Const muOffCustDefSendMail As Integer = 3689
    Const muOffCustDefInactive As Integer = 3690
    Const muOffCustDefVATtype As Integer = 3691
    Const muOffCustDefRegistered As Integer = 3692
    ''' <summary>
    ''' 3693, the first of six supplier-default bytes that run to 3698.
    ''' </summary>
    Const muOffSuppDefValediction As Integer = 3693
    Const muOffSuppDefSendMail As Integer = 3694
    Const muOffSuppDefInactive As Integer = 3695
    Const muOffSuppDefVATtype As Integer = 3696
    Const muOffSuppDefRegistered As Integer = 3697
    Const muOffSuppDefSubcontractor As Integer = 3698
    ''' <summary>
    ''' 3699, the first of five product-default bytes that run to 3703.
    ''' </summary>
    Const muOffProdDefType As Integer = 3699
    Const muOffProdDefGoodsService As Integer = 3700
    Const muOffProdDefVATrate As Integer = 3701
    Const muOffProdDefDiscontinued As Integer = 3702
    ''' <summary>
    ''' 3703, the last product default. The Short at 3704 follows.
    ''' </summary>
    Const muOffProdDefCommission As Integer = 3703
    ''' <summary>
    ''' Short at 3704. One-byte flags resume at 3706.
    ''' </summary>
    Const muOffCollexBank As Integer = 3704
    ''' <summary>
    ''' 3706 to 3721 hold sixteen one-byte flags, up to and including muOffConfigurationRequired.
    ''' </summary>
    Const muOffDisplayPmtInstructions As Integer = 3706
    Const muOffDisplayOnProformas As Integer = 3707
    Const muOffDisplayOnInvoices As Integer = 3708
    Const muOffDisplayOnStatements As Integer = 3709
    Const muOffEmailDocFormat As Integer = 3710
    Const muOffEnableTransactions As Integer = 3711
    Const muOffSLRememberNLDist As Integer = 3712
    Const muOffPLRememberNLDist As Integer = 3713
    ''' <summary>
    ''' 3714, read by sRecycleBinNotes.
    ''' </summary>
    Const muOffSLRecycleBinNotes As Integer = 3714
    Const muOffSuppRemittancePaperType As Integer = 3715
    ''' <summary>
    ''' 3716 to 3719 hold customer and supplier defaults again, a second group separate from the
    ''' ones at 3685 to 3698.
    ''' </summary>
    Const muOffCustDefAlsoSupp As Integer = 3716
    Const muOffCustDefContactType As Integer = 3717
    Const muOffSuppDefAlsoCust As Integer = 3718
    Const muOffSuppDefContactType As Integer = 3719
    Const muOffProdDefIntrastat As Integer = 3720
    ''' <summary>
    ''' 3721, the last one-byte flag before the Short at 3722.
    ''' </summary>
    Const muOffConfigurationRequired As Integer = 3721
    ''' <summary>
    ''' Short at 3722, then a 4-byte integer at 3724.
    ''' </summary>
    Const muOffMultiFormBoxOption As Integer = 3722
    ''' <summary>
    ''' Four-byte integer, 3724 to 3727, read by lTransactionLevel.
    ''' </summary>
    Const muOffTransactionLevel As Integer = 3724
    ''' <summary>
    ''' Two Shorts at 3728 and 3730, then a 4-byte integer at 3732 to 3735.
    ''' </summary>
    Const muOffPrevProdMajorVer As Integer = 3728
    ''' <summary>
    ''' A Short at 3730 and 3731.
    ''' </summary>
    Const muOffPrevProdMinorVer As Integer = 3730
    ''' <summary>
    ''' Four-byte integer, 3732 to 3735, read by dPrevProdUpgraded.
    ''' </summary>
    Const muOffPrevProdUpgraded As Integer = 3732
    ''' <summary>
    ''' Two 16-byte captions, 3736 to 3767.
    ''' </summary>
    Const muOffCustomerCaption As Integer = 3736
    ''' <summary>
    ''' 3752 to 3767, 16 bytes.
    ''' </summary>
    Const muOffCustomerCaptionPlural As Integer = 3752
    ''' <summary>
    ''' 3768 to 3775 hold eight one-byte flags.
    ''' </summary>
    Const muOffSOPrintCollate As Integer = 3768
    Const muOffVATReturnStartWizard As Integer = 3769
    Const muOffVATReturnAllowAdjustments As Integer = 3770
    Const muOffUseQuickLogin As Integer = 3771
    Const muOffEnableDynDisc As Integer = 3772
    Const muOffHMRCRegistered As Integer = 3773
    Const muOffHMRCsameCIS As Integer = 3774
    ''' <summary>
    ''' 3775, read by sUseBackColour. The 4-byte lBackColour value starts on the next byte, 3776.
    ''' </summary>
    Const muOffUseBackColour As Integer = 3775
    ''' <summary>
    ''' Four-byte integer, 3776 to 3779.
    ''' </summary>
    Const muOffBackColour As Integer = 3776
    ''' <summary>
    ''' 3780 and 3781 are two one-byte flags, customer first, then supplier.
    ''' </summary>
    Const muOffCustDefCashOnlyAcc As Integer = 3780
    Const muOffSuppDefCashOnlyAcc As Integer = 3781
    ''' <summary>
    ''' Two Shorts, 3782 and 3784. The 80-byte URL starts at 3786.
    ''' </summary>
    Const muOffSLDefDaysToPay As Integer = 3782
    ''' <summary>
    ''' A Short at 3784 and 3785.
    ''' </summary>
    Const muOffPLDefDaysToPay As Integer = 3784
    ''' <summary>
    ''' Eighty bytes, 3786 to 3865. A 3-byte ID follows at 3866.
    ''' </summary>
    Const muOffECBFeedURL As Integer = 3786
    ''' <summary>
    ''' Three bytes, 3866 to 3868.
    ''' </summary>
    Const muOffPrevProdID As Integer = 3866
    ''' <summary>
    ''' 3869 to 3871 hold three one-byte flags.
    ''' </summary>
    Const muOffAutoCalcBBF As Integer = 3869
    Const muOffPrintCoRegNo As Integer = 3870
    Const muOffDisplayCurrSymbol As Integer = 3871
    ''' <summary>
    ''' Two bytes, 3872 and 3873.
    ''' </summary>
    Const muOffDocumentCurrencySymbol As Integer = 3872
    ''' <summary>
    ''' One byte at 3874.
    ''' </summary>
    Const muOffCanConsolidateCompany As Integer = 3874
    ''' <summary>
    ''' Twelve bytes, 3875 to 3886.
    ''' </summary>
    Const muOffConsolidationPassword As Integer = 3875
    ''' <summary>
    ''' One byte at 3887.
    ''' </summary>
    Const muOffIncludeOnlyOnCheques As Integer = 3887
    ''' <summary>
    ''' Three Shorts at 3888, 3890 and 3892. They end where the spare tail starts, at 3894.
    ''' </summary>
    Const muOffCompanyYearEstablished As Integer = 3888
    ''' <summary>
    ''' A Short at 3890 and 3891.
    ''' </summary>
    Const muOffCompanyStatus As Integer = 3890
    ''' <summary>
    ''' A Short at 3892 and 3893.
    ''' </summary>
    Const muOffCompanyType As Integer = 3892
    ''' <summary>
    ''' Start of the spare tail. 4000 - 3894 = 106 bytes, which is the width sUnusedSpace reads, so
    ''' the last range ends exactly at mcACENTLen. To add a field, take its bytes from here: move
    ''' this offset up by the field's width and cut the 106 in sUnusedSpace by the same amount.
    ''' Otherwise the new field and the tail overlap.
    ''' </summary>
    Const muOffUnusedSpace As Integer = 3894

    ''' <summary>
    ''' Every record gets a buffer of exactly mcACENTLen bytes here, and all the offsets below
    ''' assume that length. The first argument is a resource string looked up by number and passed
    ''' through unchanged.
    ''' </summary>
    Public Sub New()
        ' The buffer length and the spare tail are tied together. If mcACENTLen changes, the 106
        ' in sUnusedSpace must change by the same amount, or the tail no longer ends on the
        ' buffer's last byte.
        _recordBuffer2 = New RecordBuffer(ResourceStrings.Lookup(1287122228), mcACENTLen)
    End Sub

    ''' <summary>
    ''' The copy's constructor creates its own buffer of mcACENTLen bytes before CopyFrom fills it
    ''' from this record. So the copy always starts with a buffer of the right length, never a null
    ''' one. The copy is returned as the interface type, not as CompanyRecord.
    ''' </summary>
    Public Function Clone() As DalleNex.IMTACENTRecord Implements DalleNex.IMTACENTRecord.Clone
        ' New runs the constructor above, so copy already has a fresh buffer of mcACENTLen bytes
        ' before anything is copied into it.
        Dim copy As New CompanyRecord
        ' Fills the copy's own buffer from this record's buffer through CopyFrom. The copy keeps
        ' the buffer object its constructor created, so it does not hold the same buffer object as
        ' Me.
        copy._recordBuffer2.CopyFrom(Me._recordBuffer2)
        ' Assigning to the function name sets the return value. The new CompanyRecord is returned
        ' widened to the interface type.
        Clone = copy
    End Function

    ''' <summary>
    ''' Returns whatever ComputeChecksum yields for this record's 4,000-byte buffer. No records are
    ''' counted. The value depends only on the buffer's contents.
    ''' </summary>
    Public Function CountRecords() As Integer
        ' CountRecords has no Implements clause. It cannot be reached through an IMTACENTRecord
        ' reference, so callers need a CompanyRecord.
        CountRecords = _recordBuffer2.ComputeChecksum()
    End Function

    ''' <summary>
    ''' Forty bytes, 0 to 39. The address lines start straight after at 40.
    ''' </summary>
    Public Property sName() As String Implements DalleNex.IMTACENTRecord.sName
        Get
            sName = _recordBuffer2.ReadStringRaw(muOffName, 40)
        End Get
        Set(ByVal Value As String)
            ' Set passes the same 40 as Get. A larger width would also change bytes that sAddr(1)
            ' reads.
            _recordBuffer2.WriteStringRaw(Value, muOffName, 40)
        End Set
    End Property

    ''' <summary>
    ''' Four 40-byte address lines with bounds 1 to 4, as passed. 4 × 40 = 160 bytes, so the lines
    ''' fill 40 to 199 and end exactly where muOffPostCode begins at 200. Get and Set must pass the
    ''' same width and bounds.
    ''' </summary>
    Public Property sAddr(ByVal x As Integer) As String Implements DalleNex.IMTACENTRecord.sAddr
        Get
            ' Hands the base offset, the index x, the 40-byte element width and the bounds 1 to 4
            ' to ReadStringField, which does the indexing. The looked-up string is passed through
            ' with the bounds, unchanged.
            sAddr = _recordBuffer2.ReadStringField(muOffAddr1, x, 40, ResourceStrings.Lookup(1287122163), 1, 4)
        End Get
        Set(ByVal Value As String)
            ' Set repeats Get's arguments one for one. A line written with index x is therefore
            ' the same line that is read back with x.
            _recordBuffer2.WriteStringField(Value, muOffAddr1, x, 40, ResourceStrings.Lookup(1287122163), 1, 4)
        End Set
    End Property

    ''' <summary>
    ''' Eight bytes at muOffPostCode. The country after it uses the literal 208, so moving this
    ''' constant alone would not move the country, and the two could overlap.
    ''' </summary>
    Public Property sPostCode() As String Implements DalleNex.IMTACENTRecord.sPostCode
        Get
            sPostCode = _recordBuffer2.ReadStringRaw(muOffPostCode, 8)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffPostCode, 8)
        End Set
    End Property
    ''' <summary>
    ''' The country, telephone and fax are addressed by the literals 208, 248 and 268 rather than by
    ''' constants. Any change to this part of the layout means editing those numbers by hand in each
    ''' Get and each Set.
    ''' </summary>
    Public Property sCountry() As String Implements DalleNex.IMTACENTRecord.sCountry
        Get
            ' Offset 208 has no constant. It equals muOffPostCode (200) plus the 8-byte post code.
            ' The country takes 40 bytes, 208 to 247, and the telephone number starts at 248.
            sCountry = _recordBuffer2.ReadStringRaw(208, 40)
        End Get
        Set(ByVal Value As String)
            ' Uses the same literal 208 and width 40 as the Get, so the bytes written are the
            ' bytes read.
            _recordBuffer2.WriteStringRaw(Value, 208, 40)
        End Set
    End Property
    ''' <summary>
    ''' Literal 248 = 208 + 40, the end of the country. Twenty bytes, 248 to 267.
    ''' </summary>
    Public Property sTelNo() As String Implements DalleNex.IMTACENTRecord.sTelNo
        Get
            sTelNo = _recordBuffer2.ReadStringRaw(248, 20)
        End Get
        Set(ByVal Value As String)
            ' Writes the same 20 bytes from 248 that the Get reads.
            _recordBuffer2.WriteStringRaw(Value, 248, 20)
        End Set
    End Property
    ''' <summary>
    ''' Literal 268 = 248 + 20, the end of the telephone number. Twenty bytes, 268 to 287, ending
    ''' just before muOffCoEMail at 288.
    ''' </summary>
    Public Property sFax() As String Implements DalleNex.IMTACENTRecord.sFax
        Get
            sFax = _recordBuffer2.ReadStringRaw(268, 20)
        End Get
        Set(ByVal Value As String)
            ' Writes the same 20 bytes from 268 that the Get reads. The e-mail at 288 starts right
            ' after byte 287.
            _recordBuffer2.WriteStringRaw(Value, 268, 20)
        End Set
    End Property
    ''' <summary>
    ''' Sixty bytes at 288. It is the first field after the three literal-addressed ones to use a
    ''' constant again.
    ''' </summary>
    Public Property sEMail() As String Implements DalleNex.IMTACENTRecord.sEMail
        Get
            sEMail = _recordBuffer2.ReadStringRaw(muOffCoEMail, 60)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffCoEMail, 60)
        End Set
    End Property
    ''' <summary>
    ''' Literal 348 = muOffCoEMail (288) plus the 60-byte e-mail. Sixty bytes, 348 to 407, ending
    ''' just before muOffEcCntry at 408.
    ''' </summary>
    Public Property sWWW() As String Implements DalleNex.IMTACENTRecord.sWWW
        Get
            ' The literal 348 has no constant, unlike sEMail just above it. Moving muOffCoEMail
            ' would not move this field.
            sWWW = _recordBuffer2.ReadStringRaw(348, 60)
        End Get
        Set(ByVal Value As String)
            ' Same literal 348 and width 60 as the Get.
            _recordBuffer2.WriteStringRaw(Value, 348, 60)
        End Set
    End Property
    ''' <summary>
    ''' Three bytes, 408 to 410.
    ''' </summary>
    Public Property sECCntry() As String Implements DalleNex.IMTACENTRecord.sECCntry
        Get
            ' Three bytes from 408.
            sECCntry = _recordBuffer2.ReadStringRaw(muOffEcCntry, 3)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffEcCntry, 3)
        End Set
    End Property
    ''' <summary>
    ''' Twenty bytes, 411 to 430. The one-byte muOffCoPeriod13 follows at 431.
    ''' </summary>
    Public Property sCoVatNum() As String Implements DalleNex.IMTACENTRecord.sCoVatNum
        Get
            ' Twenty bytes from 411, the full width up to 431.
            sCoVatNum = _recordBuffer2.ReadStringRaw(muOffCoVatNum, 20)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffCoVatNum, 20)
        End Set
    End Property
    ''' <summary>
    ''' One byte at muOffCoPeriod13, 431.
    ''' </summary>
    Public Property sPeriod13() As String Implements DalleNex.IMTACENTRecord.sPeriod13
        Get
            ' One byte from 431, the same single byte that the Set writes.
            sPeriod13 = _recordBuffer2.ReadStringRaw(muOffCoPeriod13, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffCoPeriod13, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte at muOffODeptChr, 432.
    ''' </summary>
    Public Property sOneDept() As String Implements DalleNex.IMTACENTRecord.sOneDept
        Get
            ' One byte from 432.
            sOneDept = _recordBuffer2.ReadStringRaw(muOffODeptChr, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffODeptChr, 1)
        End Set
    End Property
    ''' <summary>
    ''' Three bytes, 433 to 435. The Short at 436 follows.
    ''' </summary>
    Public Property sDefDept() As String Implements DalleNex.IMTACENTRecord.sDefDept
        Get
            ' Three bytes from 433.
            sDefDept = _recordBuffer2.ReadStringRaw(muOffDefDept, 3)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffDefDept, 3)
        End Set
    End Property
    ''' <summary>
    ''' Two bytes, 436 and 437.
    ''' </summary>
    Public Property iLockDelay() As Short Implements DalleNex.IMTACENTRecord.iLockDelay
        Get
            ' A two-byte Short from 436. There is no width argument, so only the Short's size
            ' keeps this read off the byte at 438.
            iLockDelay = _recordBuffer2.ReadInt16(muOffLockDelay)
        End Get
        Set(ByVal Value As Short)
            ' Writes the two bytes at 436 and 437.
            _recordBuffer2.WriteInt16(Value, muOffLockDelay)
        End Set
    End Property
    ''' <summary>
    ''' One byte at muOffECCoChr, 438.
    ''' </summary>
    Public Property sECCompany() As String Implements DalleNex.IMTACENTRecord.sECCompany
        Get
            ' One byte from 438.
            sECCompany = _recordBuffer2.ReadStringRaw(muOffECCoChr, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffECCoChr, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte at muOffAgeType, 439, just before the SL aging array at 440.
    ''' </summary>
    Public Property sAgeDayMonth() As String Implements DalleNex.IMTACENTRecord.sAgeDayMonth
        Get
            ' One byte from 439, the last byte before the SL bands.
            sAgeDayMonth = _recordBuffer2.ReadStringRaw(muOffAgeType, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffAgeType, 1)
        End Set
    End Property
    ''' <summary>
    ''' Three Short values with bounds 1 to 3: 6 bytes, 440 to 445. The PL bands follow straight
    ''' after at 446.
    ''' </summary>
    Public Property iSLAged(ByVal x As Integer) As Short Implements DalleNex.IMTACENTRecord.iSLAged
        Get
            ' The index x must lie within 1 to 3, the bounds passed to ReadShortField together
            ' with the looked-up string.
            iSLAged = _recordBuffer2.ReadShortField(muOffSLAge1, x, ResourceStrings.Lookup(1287122163), 1, 3)
        End Get
        Set(ByVal Value As Short)
            ' Same offset and bounds as the Get, so band x is written exactly where it is read.
            _recordBuffer2.WriteShortField(Value, muOffSLAge1, x, ResourceStrings.Lookup(1287122163), 1, 3)
        End Set
    End Property
    ''' <summary>
    ''' Three Short values at 446 to 451, bounds 1 to 3. They end just before muOffFiscalEnd at 452.
    ''' </summary>
    Public Property iPLAged(ByVal x As Integer) As Short Implements DalleNex.IMTACENTRecord.iPLAged
        Get
            ' Same call shape as iSLAged, but based at 446 instead of 440.
            iPLAged = _recordBuffer2.ReadShortField(muOffPLAge1, x, ResourceStrings.Lookup(1287122163), 1, 3)
        End Get
        Set(ByVal Value As Short)
            ' Same offset and bounds as the Get, so a PL band is written where it is read.
            _recordBuffer2.WriteShortField(Value, muOffPLAge1, x, ResourceStrings.Lookup(1287122163), 1, 3)
        End Set
    End Property
    ''' <summary>
    ''' Four-byte integer at 452 to 455. The period start-date block begins at 456.
    ''' </summary>
    Public Property dFiscalEnd() As Integer Implements DalleNex.IMTACENTRecord.dFiscalEnd
        Get
            ' One 4-byte integer with no year or period index, unlike the date blocks that follow
            ' it.
            dFiscalEnd = _recordBuffer2.ReadInt32(muOffFiscalEnd)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, muOffFiscalEnd)
        End Set
    End Property
    ''' <summary>
    ''' Start date for one year and period, taken from the 65-integer block at 456. Get and Set pass
    ''' the same offset, the same 5, the same year bounds 0 to 4 and the same period bounds 1 to 13.
    ''' 5 × 13 integers × 4 bytes = 260 bytes, the distance to muOffFinPerEd. Keep these arguments
    ''' identical across Get, Set and dFinPerEd, or the start and end values for a period will no
    ''' longer share an index.
    ''' </summary>
    Public Property dFinPerSt(ByVal x As DalleNex.dranovanAccountingYear, ByVal y As DalleNex.dranovanAccountingPeriod) As Integer Implements DalleNex.IMTACENTRecord.dFinPerSt
        Get
            ' ReadIntAt receives the base offset 456, the year x, the period y and the number 5.
            ' After that come a looked-up string paired with the year bounds 0 to 4 and another
            ' paired with the period bounds 1 to 13. Both strings are passed through unchanged.
            ' Every other year-and-period accessor in this record repeats these bound pairs.
            dFinPerSt = _recordBuffer2.ReadIntAt(muOffFinPerSt, x, y, 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Get
        Set(ByVal Value As Integer)
            ' Set passes the same arguments after Value. A change to one of these two lines must
            ' be made to the other.
            _recordBuffer2.WriteIntAt(Value, muOffFinPerSt, x, y, 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Set
    End Property
    ''' <summary>
    ''' End date, indexed the same way as dFinPerSt but in the block at 716. A start and end with
    ''' equal year and period arguments describe the same period. Changing the bounds here but not
    ''' there breaks that pairing.
    ''' </summary>
    Public Property dFinPerEd(ByVal x As DalleNex.dranovanAccountingYear, ByVal y As DalleNex.dranovanAccountingPeriod) As Integer Implements DalleNex.IMTACENTRecord.dFinPerEd
        Get
            ' Identical to dFinPerSt's Get except for the base offset, 716 instead of 456.
            dFinPerEd = _recordBuffer2.ReadIntAt(muOffFinPerEd, x, y, 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Get
        Set(ByVal Value As Integer)
            ' Same arguments as the Get, so an end date written for a year and period is the one
            ' read back for them.
            _recordBuffer2.WriteIntAt(Value, muOffFinPerEd, x, y, 5, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Set
    End Property
    ''' <summary>
    ''' One-character closed flag per year and period. Width 1 makes each element one byte, so the
    ''' block is 65 bytes from 976 to 1040. The year and period arguments address the same slot as
    ''' dFinPerSt and dFinPerEd.
    ''' </summary>
    Public Property sNLClosed(ByVal x As DalleNex.dranovanAccountingYear, ByVal y As DalleNex.dranovanAccountingPeriod) As String Implements DalleNex.IMTACENTRecord.sNLClosed
        Get
            ' The year is bounded 0 to 4 and the period 1 to 13, the same pairs the date blocks
            ' use. The only other differences are the base offset and the 1 where the date calls
            ' pass 5.
            sNLClosed = _recordBuffer2.ReadStringAt(muOffNLClosed, x, y, 1, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Get
        Set(ByVal Value As String)
            ' Writes with the same arguments the Get reads with, so a flag set for a year and
            ' period reads back from the same byte.
            _recordBuffer2.WriteStringAt(Value, muOffNLClosed, x, y, 1, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Set
    End Property
    ''' <summary>
    ''' SL closed flags, 1041 to 1105. The bounds and width are the same as for the NL flags, so a
    ''' year and period index into all four ledgers alike.
    ''' </summary>
    Public Property sSLClosed(ByVal x As DalleNex.dranovanAccountingYear, ByVal y As DalleNex.dranovanAccountingPeriod) As String Implements DalleNex.IMTACENTRecord.sSLClosed
        Get
            ' Same arguments as the NL flags except for the base offset, 1041.
            sSLClosed = _recordBuffer2.ReadStringAt(muOffSLClosed, x, y, 1, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Get
        Set(ByVal Value As String)
            ' Mirrors the SL Get. Setting an SL flag leaves the NL, PL and CB flags for that slot
            ' unchanged.
            _recordBuffer2.WriteStringAt(Value, muOffSLClosed, x, y, 1, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Set
    End Property
    ''' <summary>
    ''' PL closed flags, 1106 to 1170. The y parameter has no ByVal keyword. ByVal is the default in
    ''' Visual Basic, so y is passed the same way as in the other three ledgers.
    ''' </summary>
    Public Property sPLClosed(ByVal x As DalleNex.dranovanAccountingYear, y As DalleNex.dranovanAccountingPeriod) As String Implements DalleNex.IMTACENTRecord.sPLClosed
        Get
            ' Same arguments as the NL flags except for the base offset, 1106.
            sPLClosed = _recordBuffer2.ReadStringAt(muOffPLClosed, x, y, 1, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Get
        Set(ByVal Value As String)
            ' Mirrors the PL Get argument for argument.
            _recordBuffer2.WriteStringAt(Value, muOffPLClosed, x, y, 1, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Set
    End Property
    ''' <summary>
    ''' CB closed flags, 1171 to 1235. This block ends one byte before muOffNLDate, so 65 is the
    ''' largest size it can have without moving the dates that follow.
    ''' </summary>
    Public Property sCBClosed(ByVal x As DalleNex.dranovanAccountingYear, ByVal y As DalleNex.dranovanAccountingPeriod) As String Implements DalleNex.IMTACENTRecord.sCBClosed
        Get
            ' Same arguments as the NL flags except for the base offset, 1171.
            sCBClosed = _recordBuffer2.ReadStringAt(muOffCBClosed, x, y, 1, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Get
        Set(ByVal Value As String)
            ' Mirrors the CB Get. A write here never reaches the NL date at 1236 as long as the
            ' bounds stay 0 to 4 and 1 to 13.
            _recordBuffer2.WriteStringAt(Value, muOffCBClosed, x, y, 1, ResourceStrings.Lookup(1287122273), 0, 4, ResourceStrings.Lookup(1287122292), 1, 13)
        End Set
    End Property
    ''' <summary>
    ''' NL, SL and PL dates are three 4-byte integers, 1236 to 1247. They start right after the CB
    ''' closed flags end.
    ''' </summary>
    Public Property dNLDate() As Integer Implements DalleNex.IMTACENTRecord.dNLDate
        Get
            ' Four bytes from 1236.
            dNLDate = _recordBuffer2.ReadInt32(muOffNLDate)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, muOffNLDate)
        End Set
    End Property
    ''' <summary>
    ''' Four bytes at 1240. Writing one ledger date leaves the other two unchanged.
    ''' </summary>
    Public Property dSLDate() As Integer Implements DalleNex.IMTACENTRecord.dSLDate
        Get
            dSLDate = _recordBuffer2.ReadInt32(muOffSLDate)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, muOffSLDate)
        End Set
    End Property
    ''' <summary>
    ''' Four bytes at 1244, the last of the three ledger dates.
    ''' </summary>
    Public Property dPLDate() As Integer Implements DalleNex.IMTACENTRecord.dPLDate
        Get
            dPLDate = _recordBuffer2.ReadInt32(muOffPLDate)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, muOffPLDate)
        End Set
    End Property
    ''' <summary>
    ''' First account of the block, at 1248.
    ''' </summary>
    Public Property lSLAcct() As Integer Implements DalleNex.IMTACENTRecord.lSLAcct
        Get
            lSLAcct = _recordBuffer2.ReadInt32(muOffSLAcct)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, muOffSLAcct)
        End Set
    End Property
    ''' <summary>
    ''' No bytes back this property. Get returns the literal 9999 and Set stores nothing, so a value
    ''' assigned here is not read back and the layout has no slot for it.
    ''' </summary>
    Public Property lOpenBalAcct() As Integer Implements DalleNex.IMTACENTRecord.lOpenBalAcct
        Get
            lOpenBalAcct = 9999
        End Get
        Set(ByVal Value As Integer)
            'not there any more..
        End Set
    End Property
    ''' <summary>
    ''' 1252 to 1255, the second account.
    ''' </summary>
    Public Property lPLAcct() As Integer Implements DalleNex.IMTACENTRecord.lPLAcct
        Get
            lPLAcct = _recordBuffer2.ReadInt32(muOffPLAcct)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, muOffPLAcct)
        End Set
    End Property
    ''' <summary>
    ''' 1256 to 1259, read and written like the accounts on either side.
    ''' </summary>
    Public Property lUnusedAcct() As Integer Implements DalleNex.IMTACENTRecord.lUnusedAcct
        Get
            lUnusedAcct = _recordBuffer2.ReadInt32(muOffUnusedAcct)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, muOffUnusedAcct)
        End Set
    End Property
    ''' <summary>
    ''' 1260 to 1263.
    ''' </summary>
    Public Property lSuspenseAcct() As Integer Implements DalleNex.IMTACENTRecord.lSuspenseAcct
        Get
            lSuspenseAcct = _recordBuffer2.ReadInt32(muOffSuspAcct)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, muOffSuspAcct)
        End Set
    End Property
    ''' <summary>
    ''' 1264 to 1267.
    ''' </summary>
    Public Property lRetEarnAcct() As Integer Implements DalleNex.IMTACENTRecord.lRetEarnAcct
        Get
            lRetEarnAcct = _recordBuffer2.ReadInt32(muOffRetEarningsAcct)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, muOffRetEarningsAcct)
        End Set
    End Property
    ''' <summary>
    ''' 1268 to 1271.
    ''' </summary>
    Public Property lProfitBFAcct() As Integer Implements DalleNex.IMTACENTRecord.lProfitBFAcct
        Get
            lProfitBFAcct = _recordBuffer2.ReadInt32(muOffProfitBFAcct)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, muOffProfitBFAcct)
        End Set
    End Property
    ''' <summary>
    ''' Reads 1272 through muOffSLPrDACCnt.
    ''' </summary>
    Public Property lDiscGivenSLAcct() As Integer Implements DalleNex.IMTACENTRecord.lDiscGivenSLAcct
        Get
            lDiscGivenSLAcct = _recordBuffer2.ReadInt32(muOffSLPrDACCnt)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, muOffSLPrDACCnt)
        End Set
    End Property
    ''' <summary>
    ''' 1276 to 1279, through muOffPLDiscountAcct.
    ''' </summary>
    Public Property lDiscTakenPLAcct() As Integer Implements DalleNex.IMTACENTRecord.lDiscTakenPLAcct
        Get
            lDiscTakenPLAcct = _recordBuffer2.ReadInt32(muOffPLDiscountAcct)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, muOffPLDiscountAcct)
        End Set
    End Property
    ''' <summary>
    ''' 1280 to 1283.
    ''' </summary>
    Public Property lStockAdjAcct() As Integer Implements DalleNex.IMTACENTRecord.lStockAdjAcct
        Get
            lStockAdjAcct = _recordBuffer2.ReadInt32(muOffStkAdjAcct)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, muOffStkAdjAcct)
        End Set
    End Property
    ''' <summary>
    ''' Reads 1284 through muOffSInvAcct.
    ''' </summary>
    Public Property lSalesAcct() As Integer Implements DalleNex.IMTACENTRecord.lSalesAcct
        Get
            lSalesAcct = _recordBuffer2.ReadInt32(muOffSInvAcct)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, muOffSInvAcct)
        End Set
    End Property
    ''' <summary>
    ''' 1288 to 1291, through muOffSCOGSAcct.
    ''' </summary>
    Public Property lCOGSAcct() As Integer Implements DalleNex.IMTACENTRecord.lCOGSAcct
        Get
            lCOGSAcct = _recordBuffer2.ReadInt32(muOffSCOGSAcct)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, muOffSCOGSAcct)
        End Set
    End Property
    ''' <summary>
    ''' Reads 1292 through muOffSPLStockAcct.
    ''' </summary>
    Public Property lStockAcct() As Integer Implements DalleNex.IMTACENTRecord.lStockAcct
        Get
            lStockAcct = _recordBuffer2.ReadInt32(muOffSPLStockAcct)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, muOffSPLStockAcct)
        End Set
    End Property
    ''' <summary>
    ''' 1296 to 1299.
    ''' </summary>
    Public Property lWriteOffAcct() As Integer Implements DalleNex.IMTACENTRecord.lWriteOffAcct
        Get
            lWriteOffAcct = _recordBuffer2.ReadInt32(muOffWriteOffAcct)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, muOffWriteOffAcct)
        End Set
    End Property
    ''' <summary>
    ''' 1300 to 1303, through muOffIBankIntAcct.
    ''' </summary>
    Public Property lBankInterestRecAcct() As Integer Implements DalleNex.IMTACENTRecord.lBankInterestRecAcct
        Get
            lBankInterestRecAcct = _recordBuffer2.ReadInt32(muOffIBankIntAcct)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, muOffIBankIntAcct)
        End Set
    End Property
    ''' <summary>
    ''' 1304 to 1307, through muOffEBankIntAcct.
    ''' </summary>
    Public Property lBankInterestPayAcct() As Integer Implements DalleNex.IMTACENTRecord.lBankInterestPayAcct
        Get
            lBankInterestPayAcct = _recordBuffer2.ReadInt32(muOffEBankIntAcct)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, muOffEBankIntAcct)
        End Set
    End Property
    ''' <summary>
    ''' 1308 to 1311, through muOffEBankChgAcct.
    ''' </summary>
    Public Property lBankChargesPayAcct() As Integer Implements DalleNex.IMTACENTRecord.lBankChargesPayAcct
        Get
            lBankChargesPayAcct = _recordBuffer2.ReadInt32(muOffEBankChgAcct)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, muOffEBankChgAcct)
        End Set
    End Property
    ''' <summary>
    ''' 1312 to 1315, through muOffEBankDutyAcct.
    ''' </summary>
    Public Property lBankChqBookDutyAcct() As Integer Implements DalleNex.IMTACENTRecord.lBankChqBookDutyAcct
        Get
            lBankChqBookDutyAcct = _recordBuffer2.ReadInt32(muOffEBankDutyAcct)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, muOffEBankDutyAcct)
        End Set
    End Property
    ''' <summary>
    ''' 1316 to 1319.
    ''' </summary>
    Public Property lPLInvSuspense() As Integer Implements DalleNex.IMTACENTRecord.lPLInvSuspense
        Get
            lPLInvSuspense = _recordBuffer2.ReadInt32(muOffPLInvSusp)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, muOffPLInvSusp)
        End Set
    End Property
    ''' <summary>
    ''' 1320 to 1323.
    ''' </summary>
    Public Property lODueInterestAcct() As Integer Implements DalleNex.IMTACENTRecord.lODueInterestAcct
        Get
            lODueInterestAcct = _recordBuffer2.ReadInt32(muOffODueIntAcct)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, muOffODueIntAcct)
        End Set
    End Property
    ''' <summary>
    ''' Stored at muOffCCAcct, 1324.
    ''' </summary>
    Public Property lProtxCreditCardCommissionsAcct() As Integer Implements DalleNex.IMTACENTRecord.lProtxCreditCardCommissionsAcct
        Get
            lProtxCreditCardCommissionsAcct = _recordBuffer2.ReadInt32(muOffCCAcct)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, muOffCCAcct)
        End Set
    End Property
    ''' <summary>
    ''' Stored at muOffDCAcct, 1328. This is the last account slot. Bytes 1332 to 1355 after it are
    ''' not addressed here.
    ''' </summary>
    Public Property lProtxDebitCardChargesAcct() As Integer Implements DalleNex.IMTACENTRecord.lProtxDebitCardChargesAcct
        Get
            lProtxDebitCardChargesAcct = _recordBuffer2.ReadInt32(muOffDCAcct)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, muOffDCAcct)
        End Set
    End Property
    ''' <summary>
    ''' Four bytes at 1356, the first field after the unaddressed bytes 1332 to 1355.
    ''' </summary>
    Public Property lLastBackupBatchNo() As Integer Implements DalleNex.IMTACENTRecord.lLastBackupBatchNo
        Get
            lLastBackupBatchNo = _recordBuffer2.ReadInt32(muOffLastBackupBatch)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, muOffLastBackupBatch)
        End Set
    End Property
    ''' <summary>
    ''' Ten 4-byte integers with bounds 1 to 10: 40 bytes, 1360 to 1399. The PL list starts at 1400.
    ''' </summary>
    Public Property lSLDiscSplit(ByVal x As Integer) As Integer Implements DalleNex.IMTACENTRecord.lSLDiscSplit
        Get
            ' ReadIntField receives the base offset, the index x and the bounds 1 to 10, with the
            ' looked-up string passed along beside them.
            lSLDiscSplit = _recordBuffer2.ReadIntField(muOffSLDiscNoSplit, x, ResourceStrings.Lookup(1287122163), 1, 10)
        End Get
        Set(ByVal Value As Integer)
            ' Same offset and bounds as the Get, so the value written for index x is the one read
            ' back for x.
            _recordBuffer2.WriteIntField(Value, muOffSLDiscNoSplit, x, ResourceStrings.Lookup(1287122163), 1, 10)
        End Set
    End Property
    ''' <summary>
    ''' Ten 4-byte integers at 1400 to 1439, bounds 1 to 10. They end just before muOffNextNLBatNum
    ''' at 1440.
    ''' </summary>
    Public Property lPLDiscSplit(ByVal x As Integer) As Integer Implements DalleNex.IMTACENTRecord.lPLDiscSplit
        Get
            ' Same arguments as lSLDiscSplit except for the base, 1400.
            lPLDiscSplit = _recordBuffer2.ReadIntField(muOffPLDiscNoSplit, x, ResourceStrings.Lookup(1287122163), 1, 10)
        End Get
        Set(ByVal Value As Integer)
            ' Mirrors the PL Get. An index of 10 touches the last integer, 1436 to 1439, if
            ' elements follow one another from the base.
            _recordBuffer2.WriteIntField(Value, muOffPLDiscNoSplit, x, ResourceStrings.Lookup(1287122163), 1, 10)
        End Set
    End Property
    ''' <summary>
    ''' Plain read and write of the counter at 1440. Two callers that read it before either writes
    ''' back will see the same value, since no increment happens here.
    ''' </summary>
    Public Property lNextBatch() As Integer Implements DalleNex.IMTACENTRecord.lNextBatch
        Get
            lNextBatch = _recordBuffer2.ReadInt32(muOffNextNLBatNum)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, muOffNextNLBatNum)
        End Set
    End Property
    ''' <summary>
    ''' Four bytes at 1444, read through muOffNextSINLInv.
    ''' </summary>
    Public Property lNextSLInvNum() As Integer Implements DalleNex.IMTACENTRecord.lNextSLInvNum
        Get
            lNextSLInvNum = _recordBuffer2.ReadInt32(muOffNextSINLInv)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, muOffNextSINLInv)
        End Set
    End Property
    ''' <summary>
    ''' 1448 to 1451. Like every counter here, it changes only when a caller writes a new value.
    ''' </summary>
    Public Property lNextSLDispNum() As Integer Implements DalleNex.IMTACENTRecord.lNextSLDispNum
        Get
            lNextSLDispNum = _recordBuffer2.ReadInt32(muOffNextSLDispNum)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, muOffNextSLDispNum)
        End Set
    End Property
    ''' <summary>
    ''' 1452 to 1455.
    ''' </summary>
    Public Property lNextSONum() As Integer Implements DalleNex.IMTACENTRecord.lNextSONum
        Get
            lNextSONum = _recordBuffer2.ReadInt32(muOffNextSONum)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, muOffNextSONum)
        End Set
    End Property
    ''' <summary>
    ''' 1456 to 1459.
    ''' </summary>
    Public Property lNextPONum() As Integer Implements DalleNex.IMTACENTRecord.lNextPONum
        Get
            lNextPONum = _recordBuffer2.ReadInt32(muOffNextPONum)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, muOffNextPONum)
        End Set
    End Property
    ''' <summary>
    ''' 1460 to 1463.
    ''' </summary>
    Public Property lNextRecTrxID() As Integer Implements DalleNex.IMTACENTRecord.lNextRecTrxID
        Get
            lNextRecTrxID = _recordBuffer2.ReadInt32(muOffNextRecTrxID)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, muOffNextRecTrxID)
        End Set
    End Property
    ''' <summary>
    ''' 1464 to 1467.
    ''' </summary>
    Public Property lNextTrad() As Integer Implements DalleNex.IMTACENTRecord.lNextTrad
        Get
            lNextTrad = _recordBuffer2.ReadInt32(muOffNextTrad)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, muOffNextTrad)
        End Set
    End Property
    ''' <summary>
    ''' 1468 to 1471.
    ''' </summary>
    Public Property lNextGMV() As Integer Implements DalleNex.IMTACENTRecord.lNextGMV
        Get
            lNextGMV = _recordBuffer2.ReadInt32(muOffNextGMV)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, muOffNextGMV)
        End Set
    End Property
    ''' <summary>
    ''' 1472 to 1475.
    ''' </summary>
    Public Property lQuickJnlCount() As Integer Implements DalleNex.IMTACENTRecord.lQuickJnlCount
        Get
            lQuickJnlCount = _recordBuffer2.ReadInt32(muOffQuickJnlCount)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, muOffQuickJnlCount)
        End Set
    End Property
    ''' <summary>
    ''' 1476 to 1479. The bytes from 1480 to 1503 after it are not addressed by any property.
    ''' </summary>
    Public Property lLastUpgradeBatch() As Integer Implements DalleNex.IMTACENTRecord.lLastUpgradeBatch
        Get
            lLastUpgradeBatch = _recordBuffer2.ReadInt32(muOffLastUpgradeBatch)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, muOffLastUpgradeBatch)
        End Set
    End Property
    ''' <summary>
    ''' 1504 to 1507.
    ''' </summary>
    Public Property lAccountantID() As Integer Implements DalleNex.IMTACENTRecord.lAccountantID
        Get
            lAccountantID = _recordBuffer2.ReadInt32(muOffAccountantID)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, muOffAccountantID)
        End Set
    End Property
    ''' <summary>
    ''' Short stored at muOffBankIndex, 1508 and 1509.
    ''' </summary>
    Public Property iProtxHoldingBankAcctIndex() As Short Implements DalleNex.IMTACENTRecord.iProtxHoldingBankAcctIndex
        Get
            iProtxHoldingBankAcctIndex = _recordBuffer2.ReadInt16(muOffBankIndex)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, muOffBankIndex)
        End Set
    End Property
    ''' <summary>
    ''' First of the five VAT codes, at 1510 and 1511.
    ''' </summary>
    Public Property iDefVATRCSL() As Short Implements DalleNex.IMTACENTRecord.iDefVATRCSL
        Get
            iDefVATRCSL = _recordBuffer2.ReadInt16(muOffVATRCSL)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, muOffVATRCSL)
        End Set
    End Property
    ''' <summary>
    ''' 1512 and 1513.
    ''' </summary>
    Public Property iDefVATStd() As Short Implements DalleNex.IMTACENTRecord.iDefVATStd
        Get
            iDefVATStd = _recordBuffer2.ReadInt16(muOffVATStd)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, muOffVATStd)
        End Set
    End Property
    ''' <summary>
    ''' 1514 and 1515.
    ''' </summary>
    Public Property iDefVATZero() As Short Implements DalleNex.IMTACENTRecord.iDefVATZero
        Get
            iDefVATZero = _recordBuffer2.ReadInt16(muOffVATZero)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, muOffVATZero)
        End Set
    End Property
    ''' <summary>
    ''' Reads the Short at muOffVATExempty, which is 1516 and 1517.
    ''' </summary>
    Public Property iDefVATExempt() As Short Implements DalleNex.IMTACENTRecord.iDefVATExempt
        Get
            ' Stored at muOffVATExempty, 1514. The property and the constant are spelled
            ' differently.
            iDefVATExempt = _recordBuffer2.ReadInt16(muOffVATExempty)
        End Get
        Set(ByVal Value As Short)
            ' Writes the same Short at 1516 that the Get reads.
            _recordBuffer2.WriteInt16(Value, muOffVATExempty)
        End Set
    End Property
    ''' <summary>
    ''' 1518 and 1519, the last VAT code.
    ''' </summary>
    Public Property iDefVATOScope() As Short Implements DalleNex.IMTACENTRecord.iDefVATOScope
        Get
            iDefVATOScope = _recordBuffer2.ReadInt16(muOffVATOScope)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, muOffVATOScope)
        End Set
    End Property
    ''' <summary>
    ''' ReadSingle takes a 4-byte Single from 1520, so the tolerance ends at 1523.
    ''' </summary>
    Public Property sngVATTol() As Single Implements DalleNex.IMTACENTRecord.sngVATTol
        Get
            sngVATTol = _recordBuffer2.ReadSingle(muOffVATTol)
        End Get
        Set(ByVal Value As Single)
            _recordBuffer2.WriteSingle(Value, muOffVATTol)
        End Set
    End Property
    ''' <summary>
    ''' One byte at 1524.
    ''' </summary>
    Public Property sUseVAT() As String Implements DalleNex.IMTACENTRecord.sUseVAT
        Get
            sUseVAT = _recordBuffer2.ReadStringRaw(muOffUSEVAT, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffUSEVAT, 1)
        End Set
    End Property
    ''' <summary>
    ''' Three bytes from 1525.
    ''' </summary>
    Public Property sLastAudWho() As String Implements DalleNex.IMTACENTRecord.sLastAudWho
        Get
            sLastAudWho = _recordBuffer2.ReadStringRaw(muOffLastAudWho, 3)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffLastAudWho, 3)
        End Set
    End Property
    ''' <summary>
    ''' 1528 to 1531.
    ''' </summary>
    Public Property dLastAudDate() As Integer Implements DalleNex.IMTACENTRecord.dLastAudDate
        Get
            dLastAudDate = _recordBuffer2.ReadInt32(muOffLastAudDate)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, muOffLastAudDate)
        End Set
    End Property
    ''' <summary>
    ''' 1532 to 1535.
    ''' </summary>
    Public Property lLstAudBegAcct() As Integer Implements DalleNex.IMTACENTRecord.lLstAudBegAcct
        Get
            lLstAudBegAcct = _recordBuffer2.ReadInt32(muOffLstAudBegAcct)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, muOffLstAudBegAcct)
        End Set
    End Property
    ''' <summary>
    ''' 1536 to 1539.
    ''' </summary>
    Public Property lLstAudEndAcct() As Integer Implements DalleNex.IMTACENTRecord.lLstAudEndAcct
        Get
            lLstAudEndAcct = _recordBuffer2.ReadInt32(muOffLstAudEndAcct)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, muOffLstAudEndAcct)
        End Set
    End Property
    ''' <summary>
    ''' 1540 to 1543.
    ''' </summary>
    Public Property lLstAudBegBatch() As Integer Implements DalleNex.IMTACENTRecord.lLstAudBegBatch
        Get
            lLstAudBegBatch = _recordBuffer2.ReadInt32(muOffLstAudBegBatch)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, muOffLstAudBegBatch)
        End Set
    End Property
    ''' <summary>
    ''' 1544 to 1547.
    ''' </summary>
    Public Property lLstAudEndBatch() As Integer Implements DalleNex.IMTACENTRecord.lLstAudEndBatch
        Get
            lLstAudEndBatch = _recordBuffer2.ReadInt32(muOffLstAudEndBatch)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, muOffLstAudEndBatch)
        End Set
    End Property
    ''' <summary>
    ''' 1548, the first flag of the one-byte run.
    ''' </summary>
    Public Property sInvPostStockCost() As String Implements DalleNex.IMTACENTRecord.sInvPostStockCost
        Get
            sInvPostStockCost = _recordBuffer2.ReadStringRaw(muOffInvPostStockCost, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffInvPostStockCost, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1549.
    ''' </summary>
    Public Property sShowMargin() As String Implements DalleNex.IMTACENTRecord.sShowMargin
        Get
            sShowMargin = _recordBuffer2.ReadStringRaw(muOffShowMargin, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffShowMargin, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1550.
    ''' </summary>
    Public Property sCWO() As String Implements DalleNex.IMTACENTRecord.sCWO
        Get
            sCWO = _recordBuffer2.ReadStringRaw(muOffCWO, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffCWO, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1551.
    ''' </summary>
    Public Property sCashAcc() As String Implements DalleNex.IMTACENTRecord.sCashAcc
        Get
            sCashAcc = _recordBuffer2.ReadStringRaw(muOffCashAcc, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffCashAcc, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1552.
    ''' </summary>
    Public Property sShowVAT() As String Implements DalleNex.IMTACENTRecord.sShowVAT
        Get
            sShowVAT = _recordBuffer2.ReadStringRaw(muOffShowVAT, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffShowVAT, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1553.
    ''' </summary>
    Public Property sLineVAT() As String Implements DalleNex.IMTACENTRecord.sLineVAT
        Get
            sLineVAT = _recordBuffer2.ReadStringRaw(muOffLineVAT, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffLineVAT, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1554.
    ''' </summary>
    Public Property sChqTextType() As String Implements DalleNex.IMTACENTRecord.sChqTextType
        Get
            sChqTextType = _recordBuffer2.ReadStringRaw(muOffChqTextType, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffChqTextType, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1555. It is independent of sCISUseChqWriter at 3642.
    ''' </summary>
    Public Property sUseChqWriter() As String Implements DalleNex.IMTACENTRecord.sUseChqWriter
        Get
            sUseChqWriter = _recordBuffer2.ReadStringRaw(muOffUseChqWriter, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffUseChqWriter, 1)
        End Set
    End Property
    ''' <summary>
    ''' 1556, the first of the four mode flags.
    ''' </summary>
    Public Property sNLMode() As String Implements DalleNex.IMTACENTRecord.sNLMode
        Get
            sNLMode = _recordBuffer2.ReadStringRaw(muOffNLMode, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffNLMode, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1557.
    ''' </summary>
    Public Property sSLMode() As String Implements DalleNex.IMTACENTRecord.sSLMode
        Get
            sSLMode = _recordBuffer2.ReadStringRaw(muOffSLMode, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffSLMode, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1558.
    ''' </summary>
    Public Property sPLMode() As String Implements DalleNex.IMTACENTRecord.sPLMode
        Get
            sPLMode = _recordBuffer2.ReadStringRaw(muOffPLMode, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffPLMode, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1559, the last mode flag.
    ''' </summary>
    Public Property sCBMode() As String Implements DalleNex.IMTACENTRecord.sCBMode
        Get
            sCBMode = _recordBuffer2.ReadStringRaw(muOffCBMode, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffCBMode, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1560.
    ''' </summary>
    Public Property sCostType() As String Implements DalleNex.IMTACENTRecord.sCostType
        Get
            sCostType = _recordBuffer2.ReadStringRaw(muOffCostType, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffCostType, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1561.
    ''' </summary>
    Public Property sNegBackAlt() As String Implements DalleNex.IMTACENTRecord.sNegBackAlt
        Get
            sNegBackAlt = _recordBuffer2.ReadStringRaw(muOffNegBackAlt, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffNegBackAlt, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1562.
    ''' </summary>
    Public Property sIrishSDisc() As String Implements DalleNex.IMTACENTRecord.sIrishSDisc
        Get
            sIrishSDisc = _recordBuffer2.ReadStringRaw(muOffIrishSDisc, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffIrishSDisc, 1)
        End Set
    End Property
    ''' <summary>
    ''' Three bytes, 1563 to 1565, the only multi-byte field inside the flag run.
    ''' </summary>
    Public Property sDefSlsp() As String Implements DalleNex.IMTACENTRecord.sDefSlsp
        Get
            sDefSlsp = _recordBuffer2.ReadStringRaw(muOffDefSlsp, 3)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffDefSlsp, 3)
        End Set
    End Property
    ''' <summary>
    ''' 1566, where the one-byte run resumes.
    ''' </summary>
    Public Property sConsolidated() As String Implements DalleNex.IMTACENTRecord.sConsolidated
        Get
            sConsolidated = _recordBuffer2.ReadStringRaw(muOffConsolidated, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffConsolidated, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1567.
    ''' </summary>
    Public Property sPrtNow() As String Implements DalleNex.IMTACENTRecord.sPrtNow
        Get
            sPrtNow = _recordBuffer2.ReadStringRaw(muOffPrtNow, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffPrtNow, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1568.
    ''' </summary>
    Public Property sMRP() As String Implements DalleNex.IMTACENTRecord.sMRP
        Get
            sMRP = _recordBuffer2.ReadStringRaw(muOffMRP, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffMRP, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1569.
    ''' </summary>
    Public Property sSOForceMarketCode() As String Implements DalleNex.IMTACENTRecord.sSOForceMarketCode
        Get
            sSOForceMarketCode = _recordBuffer2.ReadStringRaw(muOffSOForceMarketCode, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffSOForceMarketCode, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1570.
    ''' </summary>
    Public Property sSetNLDate() As String Implements DalleNex.IMTACENTRecord.sSetNLDate
        Get
            sSetNLDate = _recordBuffer2.ReadStringRaw(muOffSetNLDate, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffSetNLDate, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1571.
    ''' </summary>
    Public Property sSetSLDate() As String Implements DalleNex.IMTACENTRecord.sSetSLDate
        Get
            sSetSLDate = _recordBuffer2.ReadStringRaw(muOffSetSLDate, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffSetSLDate, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1572.
    ''' </summary>
    Public Property sSetPLDate() As String Implements DalleNex.IMTACENTRecord.sSetPLDate
        Get
            sSetPLDate = _recordBuffer2.ReadStringRaw(muOffSetPLDate, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffSetPLDate, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1573.
    ''' </summary>
    Public Property sShowCueCards() As String Implements DalleNex.IMTACENTRecord.sShowCueCards
        Get
            sShowCueCards = _recordBuffer2.ReadStringRaw(muOffShowCueCards, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffShowCueCards, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte at muOffMovesBtwnFlds, 1574. The property name and the constant name differ.
    ''' </summary>
    Public Property sEnterMovesBetweenFields() As String Implements DalleNex.IMTACENTRecord.sEnterMovesBetweenFields
        Get
            sEnterMovesBetweenFields = _recordBuffer2.ReadStringRaw(muOffMovesBtwnFlds, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffMovesBtwnFlds, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1575.
    ''' </summary>
    Public Property sWarnOnSave() As String Implements DalleNex.IMTACENTRecord.sWarnOnSave
        Get
            sWarnOnSave = _recordBuffer2.ReadStringRaw(muOffWarnOnSave, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffWarnOnSave, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1576.
    ''' </summary>
    Public Property sWarnOnEdit() As String Implements DalleNex.IMTACENTRecord.sWarnOnEdit
        Get
            sWarnOnEdit = _recordBuffer2.ReadStringRaw(muOffWarnOnEdit, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffWarnOnEdit, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1577.
    ''' </summary>
    Public Property sWarnOnDelete() As String Implements DalleNex.IMTACENTRecord.sWarnOnDelete
        Get
            sWarnOnDelete = _recordBuffer2.ReadStringRaw(muOffWarnOnDelete, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffWarnOnDelete, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1578.
    ''' </summary>
    Public Property sShow2DecInSummary() As String Implements DalleNex.IMTACENTRecord.sShow2DecInSummary
        Get
            sShow2DecInSummary = _recordBuffer2.ReadStringRaw(muOffShow2DecInSummary, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffShow2DecInSummary, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1579.
    ''' </summary>
    Public Property sQuickReports() As String Implements DalleNex.IMTACENTRecord.sQuickReports
        Get
            sQuickReports = _recordBuffer2.ReadStringRaw(muOffQuickReports, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffQuickReports, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1580.
    ''' </summary>
    Public Property sUserWelcomed() As String Implements DalleNex.IMTACENTRecord.sUserWelcomed
        Get
            sUserWelcomed = _recordBuffer2.ReadStringRaw(muOffUserWelcomed, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffUserWelcomed, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1581.
    ''' </summary>
    Public Property sUseIR35() As String Implements DalleNex.IMTACENTRecord.sUseIR35
        Get
            sUseIR35 = _recordBuffer2.ReadStringRaw(muOffUseIR35, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffUseIR35, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1582.
    ''' </summary>
    Public Property sDispLists() As String Implements DalleNex.IMTACENTRecord.sDispLists
        Get
            sDispLists = _recordBuffer2.ReadStringRaw(muOffDispLists, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffDispLists, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1583.
    ''' </summary>
    Public Property sAutoRefresh() As String Implements DalleNex.IMTACENTRecord.sAutoRefresh
        Get
            sAutoRefresh = _recordBuffer2.ReadStringRaw(muOffAutoRefresh, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffAutoRefresh, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1584.
    ''' </summary>
    Public Property sDisplayToolBar() As String Implements DalleNex.IMTACENTRecord.sDisplayToolBar
        Get
            sDisplayToolBar = _recordBuffer2.ReadStringRaw(muOffDisplayToolBar, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffDisplayToolBar, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1585.
    ''' </summary>
    Public Property sEnableSysEvents() As String Implements DalleNex.IMTACENTRecord.sEnableSysEvents
        Get
            sEnableSysEvents = _recordBuffer2.ReadStringRaw(muOffEnableSysEvents, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffEnableSysEvents, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1586.
    ''' </summary>
    Public Property sShowFullDblEntryInDrillDown() As String Implements DalleNex.IMTACENTRecord.sShowFullDblEntryInDrillDown
        Get
            sShowFullDblEntryInDrillDown = _recordBuffer2.ReadStringRaw(muOffShowFullDblEntryInDrillDown, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffShowFullDblEntryInDrillDown, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1587.
    ''' </summary>
    Public Property sCentury() As String Implements DalleNex.IMTACENTRecord.sCentury
        Get
            sCentury = _recordBuffer2.ReadStringRaw(muOffCentury, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffCentury, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1588.
    ''' </summary>
    Public Property sDateStyle() As String Implements DalleNex.IMTACENTRecord.sDateStyle
        Get
            sDateStyle = _recordBuffer2.ReadStringRaw(muOffDateStyle, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffDateStyle, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1589.
    ''' </summary>
    Public Property sDelim() As String Implements DalleNex.IMTACENTRecord.sDelim
        Get
            sDelim = _recordBuffer2.ReadStringRaw(muOffDelim, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffDelim, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1590.
    ''' </summary>
    Public Property sFinYearType() As String Implements DalleNex.IMTACENTRecord.sFinYearType
        Get
            sFinYearType = _recordBuffer2.ReadStringRaw(muOffFinYearType, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffFinYearType, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1591.
    ''' </summary>
    Public Property sPrintHeadType() As String Implements DalleNex.IMTACENTRecord.sPrintHeadType
        Get
            sPrintHeadType = _recordBuffer2.ReadStringRaw(muOffPrintHeadType, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffPrintHeadType, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1592.
    ''' </summary>
    Public Property sIsSampleData() As String Implements DalleNex.IMTACENTRecord.sIsSampleData
        Get
            sIsSampleData = _recordBuffer2.ReadStringRaw(muOffIsSampleData, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffIsSampleData, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1593.
    ''' </summary>
    Public Property sUsePlus4Tab() As String Implements DalleNex.IMTACENTRecord.sUsePlus4Tab
        Get
            sUsePlus4Tab = _recordBuffer2.ReadStringRaw(muOffUsePlus4Tab, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffUsePlus4Tab, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1594.
    ''' </summary>
    Public Property sEnableSounds() As String Implements DalleNex.IMTACENTRecord.sEnableSounds
        Get
            sEnableSounds = _recordBuffer2.ReadStringRaw(muOffEnableSounds, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffEnableSounds, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1595.
    ''' </summary>
    Public Property sShowToDoOnStartUp() As String Implements DalleNex.IMTACENTRecord.sShowToDoOnStartUp
        Get
            sShowToDoOnStartUp = _recordBuffer2.ReadStringRaw(muOffShowToDoOnStartUp, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffShowToDoOnStartUp, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1596.
    ''' </summary>
    Public Property sAutoAllocInvPmt() As String Implements DalleNex.IMTACENTRecord.sAutoAllocInvPmt
        Get
            sAutoAllocInvPmt = _recordBuffer2.ReadStringRaw(muOffAutoAllocInvPmt, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffAutoAllocInvPmt, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1597.
    ''' </summary>
    Public Property sIrishBaseCurrency() As String Implements DalleNex.IMTACENTRecord.sIrishBaseCurrency
        Get
            sIrishBaseCurrency = _recordBuffer2.ReadStringRaw(muOffIrishBaseCurrency, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffIrishBaseCurrency, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1598.
    ''' </summary>
    Public Property sIrishShowAltCurrency() As String Implements DalleNex.IMTACENTRecord.sIrishShowAltCurrency
        Get
            sIrishShowAltCurrency = _recordBuffer2.ReadStringRaw(muOffIrishShowAltCurrency, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffIrishShowAltCurrency, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1599.
    ''' </summary>
    Public Property sAutoDeleteOrdersOnPosting() As String Implements DalleNex.IMTACENTRecord.sAutoDeleteOrdersOnPosting
        Get
            sAutoDeleteOrdersOnPosting = _recordBuffer2.ReadStringRaw(muOffAutoDeleteOrdersOnPosting, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffAutoDeleteOrdersOnPosting, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1600.
    ''' </summary>
    Public Property sStartFullScreen() As String Implements DalleNex.IMTACENTRecord.sStartFullScreen
        Get
            sStartFullScreen = _recordBuffer2.ReadStringRaw(muOffStartFullScreen, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffStartFullScreen, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1601.
    ''' </summary>
    Public Property sSOAnaProdCode() As String Implements DalleNex.IMTACENTRecord.sSOAnaProdCode
        Get
            sSOAnaProdCode = _recordBuffer2.ReadStringRaw(muOffSOAnaProdCode, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffSOAnaProdCode, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1602.
    ''' </summary>
    Public Property sPOAnaProdCode() As String Implements DalleNex.IMTACENTRecord.sPOAnaProdCode
        Get
            sPOAnaProdCode = _recordBuffer2.ReadStringRaw(muOffPOAnaProdCode, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffPOAnaProdCode, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1603.
    ''' </summary>
    Public Property sAutoFixTB() As String Implements DalleNex.IMTACENTRecord.sAutoFixTB
        Get
            sAutoFixTB = _recordBuffer2.ReadStringRaw(muOffAutoFixTB, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffAutoFixTB, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1604.
    ''' </summary>
    Public Property sUseGMV() As String Implements DalleNex.IMTACENTRecord.sUseGMV
        Get
            sUseGMV = _recordBuffer2.ReadStringRaw(muOffUseGMV, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffUseGMV, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1605.
    ''' </summary>
    Public Property sBOCost() As String Implements DalleNex.IMTACENTRecord.sBOCost
        Get
            sBOCost = _recordBuffer2.ReadStringRaw(muOffBOCost, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffBOCost, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1606.
    ''' </summary>
    Public Property sXMLOrders() As String Implements DalleNex.IMTACENTRecord.sXMLOrders
        Get
            sXMLOrders = _recordBuffer2.ReadStringRaw(muOffXMLOrders, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffXMLOrders, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1607.
    ''' </summary>
    Public Property sSendXMLasHTML() As String Implements DalleNex.IMTACENTRecord.sSendXMLasHTML
        Get
            sSendXMLasHTML = _recordBuffer2.ReadStringRaw(muOffSendXMLAsHTML, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffSendXMLAsHTML, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1608.
    ''' </summary>
    Public Property sDiscExt() As String Implements DalleNex.IMTACENTRecord.sDiscExt
        Get
            sDiscExt = _recordBuffer2.ReadStringRaw(muOffDiscExt, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffDiscExt, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1609, the last byte of the run.
    ''' </summary>
    Public Property sShowDiscProd() As String Implements DalleNex.IMTACENTRecord.sShowDiscProd
        Get
            sShowDiscProd = _recordBuffer2.ReadStringRaw(muOffShowDiscProd, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffShowDiscProd, 1)
        End Set
    End Property
    ''' <summary>
    ''' A Short at 1610 and 1611.
    ''' </summary>
    Public Property iSONumCopies() As Short Implements DalleNex.IMTACENTRecord.iSONumCopies
        Get
            iSONumCopies = _recordBuffer2.ReadInt16(muOffSONumCopies)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, muOffSONumCopies)
        End Set
    End Property
    ''' <summary>
    ''' A Short at 1612 and 1613.
    ''' </summary>
    Public Property iPONumCopies() As Short Implements DalleNex.IMTACENTRecord.iPONumCopies
        Get
            iPONumCopies = _recordBuffer2.ReadInt16(muOffPONumCopies)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, muOffPONumCopies)
        End Set
    End Property
    ''' <summary>
    ''' Three 20-byte names with bounds 1 to 3: 60 bytes, 1614 to 1673. muOffPriceDecPlaces at 1674
    ''' is the next byte.
    ''' </summary>
    Public Property sPriceName(ByVal x As Integer) As String Implements DalleNex.IMTACENTRecord.sPriceName
        Get
            ' ReadStringField receives the base 1614, the index x, a width of 20 and the bounds 1
            ' to 3, with the looked-up string passed alongside.
            sPriceName = _recordBuffer2.ReadStringField(muOffPriceName, x, 20, ResourceStrings.Lookup(1287122163), 1, 3)
        End Get
        Set(ByVal Value As String)
            ' Mirrors the Get. The 20 must match, or a name would be written into a range the Get
            ' does not read.
            _recordBuffer2.WriteStringField(Value, muOffPriceName, x, 20, ResourceStrings.Lookup(1287122163), 1, 3)
        End Set
    End Property
    ''' <summary>
    ''' A Short at 1674 and 1675.
    ''' </summary>
    Public Property iPriceDecPlaces() As Short Implements DalleNex.IMTACENTRecord.iPriceDecPlaces
        Get
            iPriceDecPlaces = _recordBuffer2.ReadInt16(muOffPriceDecPlaces)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, muOffPriceDecPlaces)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1676.
    ''' </summary>
    Public Property sInvDefaultType() As String Implements DalleNex.IMTACENTRecord.sInvDefaultType
        Get
            sInvDefaultType = _recordBuffer2.ReadStringRaw(muOffInvDefaultType, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffInvDefaultType, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1677.
    ''' </summary>
    Public Property sInvAllowDisc() As String Implements DalleNex.IMTACENTRecord.sInvAllowDisc
        Get
            sInvAllowDisc = _recordBuffer2.ReadStringRaw(muOffInvAllowDisc, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffInvAllowDisc, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1678.
    ''' </summary>
    Public Property sInvAutoPost() As String Implements DalleNex.IMTACENTRecord.sInvAutoPost
        Get
            sInvAutoPost = _recordBuffer2.ReadStringRaw(muOffInvAutoPost, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffInvAutoPost, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1679.
    ''' </summary>
    Public Property sInvPrtBoxes() As String Implements DalleNex.IMTACENTRecord.sInvPrtBoxes
        Get
            sInvPrtBoxes = _recordBuffer2.ReadStringRaw(muOffInvPrtBoxes, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffInvPrtBoxes, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1680.
    ''' </summary>
    Public Property sInvPrtCWOInfo() As String Implements DalleNex.IMTACENTRecord.sInvPrtCWOInfo
        Get
            sInvPrtCWOInfo = _recordBuffer2.ReadStringRaw(muOffInvPrtCWOInfo, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffInvPrtCWOInfo, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1681.
    ''' </summary>
    Public Property sInvPrtServItemCodes() As String Implements DalleNex.IMTACENTRecord.sInvPrtServItemCodes
        Get
            sInvPrtServItemCodes = _recordBuffer2.ReadStringRaw(muOffInvPrtServItemCodes, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffInvPrtServItemCodes, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1682.
    ''' </summary>
    Public Property sInvPrtServVATRates() As String Implements DalleNex.IMTACENTRecord.sInvPrtServVATRates
        Get
            sInvPrtServVATRates = _recordBuffer2.ReadStringRaw(muOffInvPrtServVATRates, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffInvPrtServVATRates, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1683.
    ''' </summary>
    Public Property sInvPrtGoodsItemCodes() As String Implements DalleNex.IMTACENTRecord.sInvPrtGoodsItemCodes
        Get
            sInvPrtGoodsItemCodes = _recordBuffer2.ReadStringRaw(muOffInvPrtGoodsItemCodes, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffInvPrtGoodsItemCodes, 1)
        End Set
    End Property
    ''' <summary>
    ''' A Short at 1684 and 1685.
    ''' </summary>
    Public Property iInvPrtLinesPerPage() As Short Implements DalleNex.IMTACENTRecord.iInvPrtLinesPerPage
        Get
            iInvPrtLinesPerPage = _recordBuffer2.ReadInt16(muOffInvPrtLinesPerPage)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, muOffInvPrtLinesPerPage)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1686.
    ''' </summary>
    Public Property sInvPrtGoodsVATRates() As String Implements DalleNex.IMTACENTRecord.sInvPrtGoodsVATRates
        Get
            sInvPrtGoodsVATRates = _recordBuffer2.ReadStringRaw(muOffInvPrtGoodsVATRates, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffInvPrtGoodsVATRates, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1687.
    ''' </summary>
    Public Property sCurrLocalSymbol() As String Implements DalleNex.IMTACENTRecord.sCurrLocalSymbol
        Get
            sCurrLocalSymbol = _recordBuffer2.ReadStringRaw(muOffCurrLocalSymbol, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffCurrLocalSymbol, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1688.
    ''' </summary>
    Public Property sCurrEuroSymbol() As String Implements DalleNex.IMTACENTRecord.sCurrEuroSymbol
        Get
            sCurrEuroSymbol = _recordBuffer2.ReadStringRaw(muOffCurrEuroSymbol, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffCurrEuroSymbol, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1689.
    ''' </summary>
    Public Property sCurrShowSOOrders() As String Implements DalleNex.IMTACENTRecord.sCurrShowSOOrders
        Get
            sCurrShowSOOrders = _recordBuffer2.ReadStringRaw(muOffCurrShowSOOrders, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffCurrShowSOOrders, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1690.
    ''' </summary>
    Public Property sCurrShowSLStmt() As String Implements DalleNex.IMTACENTRecord.sCurrShowSLStmt
        Get
            sCurrShowSLStmt = _recordBuffer2.ReadStringRaw(muOffCurrShowSLStmt, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffCurrShowSLStmt, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1691.
    ''' </summary>
    Public Property sCurrShowPLRemit() As String Implements DalleNex.IMTACENTRecord.sCurrShowPLRemit
        Get
            sCurrShowPLRemit = _recordBuffer2.ReadStringRaw(muOffCurrShowPLRemit, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffCurrShowPLRemit, 1)
        End Set
    End Property
    ''' <summary>
    ''' A Short at 1692 and 1693.
    ''' </summary>
    Public Property iStmtBBFDays() As Short Implements DalleNex.IMTACENTRecord.iStmtBBFDays
        Get
            iStmtBBFDays = _recordBuffer2.ReadInt16(muOffStmtBBFDays)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, muOffStmtBBFDays)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1694.
    ''' </summary>
    Public Property sStmtAgeType() As String Implements DalleNex.IMTACENTRecord.sStmtAgeType
        Get
            sStmtAgeType = _recordBuffer2.ReadStringRaw(muOffStmtAgeType, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffStmtAgeType, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1695.
    ''' </summary>
    Public Property sStmtAgeMonthIdent() As String Implements DalleNex.IMTACENTRecord.sStmtAgeMonthIdent
        Get
            sStmtAgeMonthIdent = _recordBuffer2.ReadStringRaw(muOffStmtAgeMonthIdent, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffStmtAgeMonthIdent, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1696.
    ''' </summary>
    Public Property sStmtIncZBalTrx() As String Implements DalleNex.IMTACENTRecord.sStmtIncZBalTrx
        Get
            sStmtIncZBalTrx = _recordBuffer2.ReadStringRaw(muOffStmtIncZBalTrx, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffStmtIncZBalTrx, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1697.
    ''' </summary>
    Public Property sStmtIncCustPmts() As String Implements DalleNex.IMTACENTRecord.sStmtIncCustPmts
        Get
            sStmtIncCustPmts = _recordBuffer2.ReadStringRaw(muOffStmtIncCustPmts, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffStmtIncCustPmts, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1698.
    ''' </summary>
    Public Property sStmtIncCRBal() As String Implements DalleNex.IMTACENTRecord.sStmtIncCRBal
        Get
            sStmtIncCRBal = _recordBuffer2.ReadStringRaw(muOffStmtIncCRBal, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffStmtIncCRBal, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1699.
    ''' </summary>
    Public Property sStmtExcLowBal() As String Implements DalleNex.IMTACENTRecord.sStmtExcLowBal
        Get
            sStmtExcLowBal = _recordBuffer2.ReadStringRaw(muOffStmtExcLowBal, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffStmtExcLowBal, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1700.
    ''' </summary>
    Public Property sStmtShowAsBBF() As String Implements DalleNex.IMTACENTRecord.sStmtShowAsBBF
        Get
            sStmtShowAsBBF = _recordBuffer2.ReadStringRaw(muOffStmtShowAsBBF, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffStmtShowAsBBF, 1)
        End Set
    End Property
    ''' <summary>
    ''' Three bytes, 1701 to 1703. The property reads and writes them like any other string field.
    ''' </summary>
    Public Property sStmtReserved() As String Implements DalleNex.IMTACENTRecord.sStmtReserved
        Get
            sStmtReserved = _recordBuffer2.ReadStringRaw(muOffStmtReserved, 3)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffStmtReserved, 3)
        End Set
    End Property
    ''' <summary>
    ''' Eight-byte Decimal at 1704 to 1711, directly followed by the age-day array at 1712.
    ''' </summary>
    Public Property cStmtLowBalAmt() As Decimal Implements DalleNex.IMTACENTRecord.cStmtLowBalAmt
        Get
            cStmtLowBalAmt = _recordBuffer2.ReadDecimal(muOffStmtLowBalAmt)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, muOffStmtLowBalAmt)
        End Set
    End Property
    ''' <summary>
    ''' Indexed from 0, unlike the other arrays here. Bounds 0 to 3 give four Short values, 8 bytes,
    ''' 1712 to 1719. A caller that counts from 1 would miss the first element and run past the
    ''' last.
    ''' </summary>
    Public Property iStmtAgeDays(ByVal x As Integer) As Short Implements DalleNex.IMTACENTRecord.iStmtAgeDays
        Get
            ' ReadShortField receives lower bound 0 and upper bound 3 here, where the other Short
            ' arrays pass 1 and 3.
            iStmtAgeDays = _recordBuffer2.ReadShortField(muOffStmtAgeDays, x, ResourceStrings.Lookup(1287122163), 0, 3)
        End Get
        Set(ByVal Value As Short)
            ' The same 0-to-3 bounds as the Get, so index 0 is the first element on both sides.
            _recordBuffer2.WriteShortField(Value, muOffStmtAgeDays, x, ResourceStrings.Lookup(1287122163), 0, 3)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1720.
    ''' </summary>
    Public Property sBankRecGroupRec() As String Implements DalleNex.IMTACENTRecord.sBankRecGroupRec
        Get
            sBankRecGroupRec = _recordBuffer2.ReadStringRaw(muOffBankRecGroupRec, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffBankRecGroupRec, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1721.
    ''' </summary>
    Public Property sBankRecGroupPmt() As String Implements DalleNex.IMTACENTRecord.sBankRecGroupPmt
        Get
            sBankRecGroupPmt = _recordBuffer2.ReadStringRaw(muOffBankRecGroupPmt, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffBankRecGroupPmt, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1722.
    ''' </summary>
    Public Property sBankRecAutoSort() As String Implements DalleNex.IMTACENTRecord.sBankRecAutoSort
        Get
            sBankRecAutoSort = _recordBuffer2.ReadStringRaw(muOffBankRecAutoSort, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffBankRecAutoSort, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1723. Its day count is the Short at 1728.
    ''' </summary>
    Public Property sRemindToDoStatus() As String Implements DalleNex.IMTACENTRecord.sRemindToDoStatus
        Get
            sRemindToDoStatus = _recordBuffer2.ReadStringRaw(muOffRemindToDoStatus, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffRemindToDoStatus, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1724. Its day count is the Short at 1730.
    ''' </summary>
    Public Property sRemindSalesInv() As String Implements DalleNex.IMTACENTRecord.sRemindSalesInv
        Get
            sRemindSalesInv = _recordBuffer2.ReadStringRaw(muOffRemindSalesInv, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffRemindSalesInv, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1725. Its day count is the Short at 1732.
    ''' </summary>
    Public Property sRemindPurchInv() As String Implements DalleNex.IMTACENTRecord.sRemindPurchInv
        Get
            sRemindPurchInv = _recordBuffer2.ReadStringRaw(muOffRemindPurchInv, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffRemindPurchInv, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1726. Its day count is the Short at 1734.
    ''' </summary>
    Public Property sRemindRecurTrn() As String Implements DalleNex.IMTACENTRecord.sRemindRecurTrn
        Get
            sRemindRecurTrn = _recordBuffer2.ReadStringRaw(muOffRemindRecurTrn, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffRemindRecurTrn, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1727.
    ''' </summary>
    Public Property sAssemblyCost() As String Implements DalleNex.IMTACENTRecord.sAssemblyCost
        Get
            sAssemblyCost = _recordBuffer2.ReadStringRaw(muOffAssemblyCost, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffAssemblyCost, 1)
        End Set
    End Property
    ''' <summary>
    ''' A Short at 1728 and 1729.
    ''' </summary>
    Public Property iRemindToDoDays() As Short Implements DalleNex.IMTACENTRecord.iRemindToDoDays
        Get
            iRemindToDoDays = _recordBuffer2.ReadInt16(muOffRemindToDoDays)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, muOffRemindToDoDays)
        End Set
    End Property
    ''' <summary>
    ''' A Short at 1730 and 1731.
    ''' </summary>
    Public Property iRemindSalesDays() As Short Implements DalleNex.IMTACENTRecord.iRemindSalesDays
        Get
            iRemindSalesDays = _recordBuffer2.ReadInt16(muOffRemindSalesDays)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, muOffRemindSalesDays)
        End Set
    End Property
    ''' <summary>
    ''' A Short at 1732 and 1733.
    ''' </summary>
    Public Property iRemindPurchDays() As Short Implements DalleNex.IMTACENTRecord.iRemindPurchDays
        Get
            iRemindPurchDays = _recordBuffer2.ReadInt16(muOffRemindPurchDays)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, muOffRemindPurchDays)
        End Set
    End Property
    ''' <summary>
    ''' A Short at 1734 and 1735.
    ''' </summary>
    Public Property iRemindRecurDays() As Short Implements DalleNex.IMTACENTRecord.iRemindRecurDays
        Get
            iRemindRecurDays = _recordBuffer2.ReadInt16(muOffRemindRecurDays)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, muOffRemindRecurDays)
        End Set
    End Property
    ''' <summary>
    ''' A 4-byte Single from 1736.
    ''' </summary>
    Public Property sngIR35AllowPerc() As Single Implements DalleNex.IMTACENTRecord.sngIR35AllowPerc
        Get
            sngIR35AllowPerc = _recordBuffer2.ReadSingle(muOffIR35AllowPerc)
        End Get
        Set(ByVal Value As Single)
            _recordBuffer2.WriteSingle(Value, muOffIR35AllowPerc)
        End Set
    End Property
    ''' <summary>
    ''' A Short at 1740 and 1741.
    ''' </summary>
    Public Property iVATReporting() As Short Implements DalleNex.IMTACENTRecord.iVATReporting
        Get
            iVATReporting = _recordBuffer2.ReadInt16(muOffVATReporting)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, muOffVATReporting)
        End Set
    End Property
    ''' <summary>
    ''' Short stored at muOffODueStop, 1742.
    ''' </summary>
    Public Property iODStop() As Short Implements DalleNex.IMTACENTRecord.iODStop
        Get
            iODStop = _recordBuffer2.ReadInt16(muOffODueStop)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, muOffODueStop)
        End Set
    End Property
    ''' <summary>
    ''' Four-byte integer stored at muOffRptRefreshBatch, 1744 to 1747.
    ''' </summary>
    Public Property lRptRefresh() As Integer Implements DalleNex.IMTACENTRecord.lRptRefresh
        Get
            lRptRefresh = _recordBuffer2.ReadInt32(muOffRptRefreshBatch)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, muOffRptRefreshBatch)
        End Set
    End Property
    ''' <summary>
    ''' Three Short values with bounds 1 to 3, 1748 to 1753. muOffNumUsers starts at 1754.
    ''' </summary>
    Public Property i625Defaults(ByVal x As Integer) As Short Implements DalleNex.IMTACENTRecord.i625Defaults
        Get
            ' Bounds 1 to 3 are passed to ReadShortField along with the base 1748 and the
            ' looked-up string.
            i625Defaults = _recordBuffer2.ReadShortField(muOffDefaults625, x, ResourceStrings.Lookup(1287122163), 1, 3)
        End Get
        Set(ByVal Value As Short)
            ' The same base and bounds as the Get.
            _recordBuffer2.WriteShortField(Value, muOffDefaults625, x, ResourceStrings.Lookup(1287122163), 1, 3)
        End Set
    End Property
    ''' <summary>
    ''' A Short at 1754 and 1755.
    ''' </summary>
    Public Property iNumUsers() As Short Implements DalleNex.IMTACENTRecord.iNumUsers
        Get
            iNumUsers = _recordBuffer2.ReadInt16(muOffNumUsers)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, muOffNumUsers)
        End Set
    End Property
    ''' <summary>
    ''' Four bytes from 1756.
    ''' </summary>
    Public Property lSerial() As Integer Implements DalleNex.IMTACENTRecord.lSerial
        Get
            lSerial = _recordBuffer2.ReadInt32(muOffSerialNum)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, muOffSerialNum)
        End Set
    End Property
    ''' <summary>
    ''' Twelve bytes, 1760 to 1771.
    ''' </summary>
    Public Property sHashNum() As String Implements DalleNex.IMTACENTRecord.sHashNum
        Get
            sHashNum = _recordBuffer2.ReadStringRaw(muOffHashNum, 12)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffHashNum, 12)
        End Set
    End Property
    ''' <summary>
    ''' Four bytes, 1772 to 1775.
    ''' </summary>
    Public Property dExpires() As Integer Implements DalleNex.IMTACENTRecord.dExpires
        Get
            dExpires = _recordBuffer2.ReadInt32(muOffDateExpires)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, muOffDateExpires)
        End Set
    End Property
    ''' <summary>
    ''' Eight-byte Decimal at 1776 to 1783, directly followed by sUnlocking at 1784.
    ''' </summary>
    Public Property cCurTurnOver() As Decimal Implements DalleNex.IMTACENTRecord.cCurTurnOver
        Get
            cCurTurnOver = _recordBuffer2.ReadDecimal(muOffCurTurnOver)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, muOffCurTurnOver)
        End Set
    End Property
    ''' <summary>
    ''' Ten bytes, 1784 to 1793.
    ''' </summary>
    Public Property sUnlocking() As String Implements DalleNex.IMTACENTRecord.sUnlocking
        Get
            sUnlocking = _recordBuffer2.ReadStringRaw(muOffUnlocking, 10)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffUnlocking, 10)
        End Set
    End Property
    ''' <summary>
    ''' Forty bytes, 1794 to 1833.
    ''' </summary>
    Public Property sLiName() As String Implements DalleNex.IMTACENTRecord.sLiName
        Get
            sLiName = _recordBuffer2.ReadStringRaw(muOffLiName, 40)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffLiName, 40)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1834.
    ''' </summary>
    Public Property sMultiBooks() As String Implements DalleNex.IMTACENTRecord.sMultiBooks
        Get
            sMultiBooks = _recordBuffer2.ReadStringRaw(muOffMultiBooks, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffMultiBooks, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1835.
    ''' </summary>
    Public Property sLevel() As String Implements DalleNex.IMTACENTRecord.sLevel
        Get
            sLevel = _recordBuffer2.ReadStringRaw(muOffLevel, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffLevel, 1)
        End Set
    End Property
    ''' <summary>
    ''' Forty bytes, 1836 to 1875.
    ''' </summary>
    Public Property sGUID() As String Implements DalleNex.IMTACENTRecord.sGUID
        Get
            sGUID = _recordBuffer2.ReadStringRaw(muOffGUID, 40)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffGUID, 40)
        End Set
    End Property
    ''' <summary>
    ''' Twenty bytes, 1876 to 1895.
    ''' </summary>
    Public Property sClientID() As String Implements DalleNex.IMTACENTRecord.sClientID
        Get
            sClientID = _recordBuffer2.ReadStringRaw(muOffClientID, 20)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffClientID, 20)
        End Set
    End Property
    ''' <summary>
    ''' A Short at 1896 and 1897.
    ''' </summary>
    Public Property iCountryCode() As Short Implements DalleNex.IMTACENTRecord.iCountryCode
        Get
            iCountryCode = _recordBuffer2.ReadInt16(muOffCountryCode)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, muOffCountryCode)
        End Set
    End Property
    ''' <summary>
    ''' Three bytes, 1898 to 1900. sDataVer follows straight after, at 1901 to 1903.
    ''' </summary>
    Public Property sProgVer() As String Implements DalleNex.IMTACENTRecord.sProgVer
        Get
            sProgVer = _recordBuffer2.ReadStringRaw(muOffProgVer, 3)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffProgVer, 3)
        End Set
    End Property
    ''' <summary>
    ''' Three bytes, 1901 to 1903.
    ''' </summary>
    Public Property sDataVer() As String Implements DalleNex.IMTACENTRecord.sDataVer
        Get
            sDataVer = _recordBuffer2.ReadStringRaw(muOffDataVer, 3)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffDataVer, 3)
        End Set
    End Property
    ''' <summary>
    ''' Four bytes, 1904 to 1907, the first of seven integers.
    ''' </summary>
    Public Property dLastBackup() As Integer Implements DalleNex.IMTACENTRecord.dLastBackup
        Get
            dLastBackup = _recordBuffer2.ReadInt32(muOffLastBackup)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, muOffLastBackup)
        End Set
    End Property
    ''' <summary>
    ''' 1908 to 1911.
    ''' </summary>
    Public Property lCompID() As Integer Implements DalleNex.IMTACENTRecord.lCompID
        Get
            lCompID = _recordBuffer2.ReadInt32(muOffCompID)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, muOffCompID)
        End Set
    End Property
    ''' <summary>
    ''' 1912 to 1915.
    ''' </summary>
    Public Property dLastConsol() As Integer Implements DalleNex.IMTACENTRecord.dLastConsol
        Get
            dLastConsol = _recordBuffer2.ReadInt32(muOffLastConsol)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, muOffLastConsol)
        End Set
    End Property
    ''' <summary>
    ''' 1916 to 1919.
    ''' </summary>
    Public Property lLastConvBatch() As Integer Implements DalleNex.IMTACENTRecord.lLastConvBatch
        Get
            lLastConvBatch = _recordBuffer2.ReadInt32(muOffLastConvBatch)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, muOffLastConvBatch)
        End Set
    End Property
    ''' <summary>
    ''' 1920 to 1923.
    ''' </summary>
    Public Property lLastEuroConvBatch() As Integer Implements DalleNex.IMTACENTRecord.lLastEuroConvBatch
        Get
            lLastEuroConvBatch = _recordBuffer2.ReadInt32(muOffLastEuroConvBatch)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, muOffLastEuroConvBatch)
        End Set
    End Property
    ''' <summary>
    ''' 1924 to 1927.
    ''' </summary>
    Public Property lLastEuroConvSONum() As Integer Implements DalleNex.IMTACENTRecord.lLastEuroConvSONum
        Get
            lLastEuroConvSONum = _recordBuffer2.ReadInt32(muOffLastEuroConvSONum)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, muOffLastEuroConvSONum)
        End Set
    End Property
    ''' <summary>
    ''' 1928 to 1931.
    ''' </summary>
    Public Property lLastEuroConvPONum() As Integer Implements DalleNex.IMTACENTRecord.lLastEuroConvPONum
        Get
            lLastEuroConvPONum = _recordBuffer2.ReadInt32(muOffLastEuroConvPONum)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, muOffLastEuroConvPONum)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1932.
    ''' </summary>
    Public Property sConsolRePost() As String Implements DalleNex.IMTACENTRecord.sConsolRePost
        Get
            sConsolRePost = _recordBuffer2.ReadStringRaw(muOffConsolRePost, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffConsolRePost, 1)
        End Set
    End Property
    ''' <summary>
    ''' Stored at muOffMultiCurr with width 13. The property name and the offset name differ.
    ''' </summary>
    Public Property sConvertedFrom() As String Implements DalleNex.IMTACENTRecord.sConvertedFrom
        Get
            ' Thirteen bytes from 1933.
            sConvertedFrom = _recordBuffer2.ReadStringRaw(muOffMultiCurr, 13)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffMultiCurr, 13)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 1946.
    ''' </summary>
    Public Property sBackUpHDAuto() As String Implements DalleNex.IMTACENTRecord.sBackUpHDAuto
        Get
            sBackUpHDAuto = _recordBuffer2.ReadStringRaw(muOffBackUpHDAuto, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffBackUpHDAuto, 1)
        End Set
    End Property
    ''' <summary>
    ''' The 200-byte slot runs 1947 to 2146. The width here must stay 200, or this field and
    ''' sBackUpHDPrompt at 2147 overlap.
    ''' </summary>
    Public Property sBackUpHDPath() As String Implements DalleNex.IMTACENTRecord.sBackUpHDPath
        Get
            sBackUpHDPath = _recordBuffer2.ReadStringRaw(muOffBackUpHDPath, 200)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffBackUpHDPath, 200)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 2147.
    ''' </summary>
    Public Property sBackUpHDPrompt() As String Implements DalleNex.IMTACENTRecord.sBackUpHDPrompt
        Get
            sBackUpHDPrompt = _recordBuffer2.ReadStringRaw(muOffBackUpHDPrompt, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffBackUpHDPrompt, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 2148.
    ''' </summary>
    Public Property sBackUpHDCompress() As String Implements DalleNex.IMTACENTRecord.sBackUpHDCompress
        Get
            sBackUpHDCompress = _recordBuffer2.ReadStringRaw(muOffBackUpHDCompress, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffBackUpHDCompress, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 2149.
    ''' </summary>
    Public Property sBackUpFDAuto() As String Implements DalleNex.IMTACENTRecord.sBackUpFDAuto
        Get
            sBackUpFDAuto = _recordBuffer2.ReadStringRaw(muOffBackUpFDAuto, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffBackUpFDAuto, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 2150.
    ''' </summary>
    Public Property sFixECVatRet() As String Implements DalleNex.IMTACENTRecord.sFixECVatRet
        Get
            sFixECVatRet = _recordBuffer2.ReadStringRaw(muOffFixECVatRet, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffFixECVatRet, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 2151.
    ''' </summary>
    Public Property sCheckBlankAddress() As String Implements DalleNex.IMTACENTRecord.sCheckBlankAddress
        Get
            sCheckBlankAddress = _recordBuffer2.ReadStringRaw(muOffCheckBlankAddress, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffCheckBlankAddress, 1)
        End Set
    End Property
    ''' <summary>
    ''' A Short at 2152 and 2153.
    ''' </summary>
    Public Property iBackUpFDDays() As Short Implements DalleNex.IMTACENTRecord.iBackUpFDDays
        Get
            iBackUpFDDays = _recordBuffer2.ReadInt16(muOffBackUpFDDays)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, muOffBackUpFDDays)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 2154.
    ''' </summary>
    Public Property sBackUpFDDrive() As String Implements DalleNex.IMTACENTRecord.sBackUpFDDrive
        Get
            sBackUpFDDrive = _recordBuffer2.ReadStringRaw(muOffBackUpFDDrive, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffBackUpFDDrive, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 2155.
    ''' </summary>
    Public Property sBackUpFDCompress() As String Implements DalleNex.IMTACENTRecord.sBackUpFDCompress
        Get
            sBackUpFDCompress = _recordBuffer2.ReadStringRaw(muOffBackUpFDCompress, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffBackUpFDCompress, 1)
        End Set
    End Property
    ''' <summary>
    ''' A Short at 2156 and 2157.
    ''' </summary>
    Public Property iFirstDayOfWeek() As Short Implements DalleNex.IMTACENTRecord.iFirstDayOfWeek
        Get
            iFirstDayOfWeek = _recordBuffer2.ReadInt16(muOffFirstDayOfWeek)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, muOffFirstDayOfWeek)
        End Set
    End Property
    ''' <summary>
    ''' The Short reads bytes 2158 and 2159. The next field, muOffShowDRANOVANForms, is at 2160.
    ''' </summary>
    Public Property iRemPrtLinesPerPage() As Short Implements DalleNex.IMTACENTRecord.iRemPrtLinesPerPage
        Get
            iRemPrtLinesPerPage = _recordBuffer2.ReadInt16(muOffRemPrtLinesPerPage)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, muOffRemPrtLinesPerPage)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 2160.
    ''' </summary>
    Public Property sShowDRANOVANForms() As String Implements DalleNex.IMTACENTRecord.sShowDRANOVANForms
        Get
            sShowDRANOVANForms = _recordBuffer2.ReadStringRaw(muOffShowDRANOVANForms, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffShowDRANOVANForms, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 2161.
    ''' </summary>
    Public Property sShowSageForms() As String Implements DalleNex.IMTACENTRecord.sShowSageForms
        Get
            sShowSageForms = _recordBuffer2.ReadStringRaw(muOffShowSageForms, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffShowSageForms, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 2162.
    ''' </summary>
    Public Property sShowIntrastat() As String Implements DalleNex.IMTACENTRecord.sShowIntrastat
        Get
            sShowIntrastat = _recordBuffer2.ReadStringRaw(muOffShowIntrastat, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffShowIntrastat, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 2163.
    ''' </summary>
    Public Property sEuroFieldsSet() As String Implements DalleNex.IMTACENTRecord.sEuroFieldsSet
        Get
            sEuroFieldsSet = _recordBuffer2.ReadStringRaw(muOffEuroFieldsSet, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffEuroFieldsSet, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 2164.
    ''' </summary>
    Public Property sDefInvContact() As String Implements DalleNex.IMTACENTRecord.sDefInvContact
        Get
            sDefInvContact = _recordBuffer2.ReadStringRaw(muOffDefInvContact, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffDefInvContact, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 2165. It is separate from sAgeDayMonth at 439.
    ''' </summary>
    Public Property sSLAgeType() As String Implements DalleNex.IMTACENTRecord.sSLAgeType
        Get
            sSLAgeType = _recordBuffer2.ReadStringRaw(muOffSLAgeType, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffSLAgeType, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 2166.
    ''' </summary>
    Public Property sPLAgeType() As String Implements DalleNex.IMTACENTRecord.sPLAgeType
        Get
            sPLAgeType = _recordBuffer2.ReadStringRaw(muOffPLAgeType, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffPLAgeType, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 2167.
    ''' </summary>
    Public Property sUseOldRecon() As String Implements DalleNex.IMTACENTRecord.sUseOldRecon
        Get
            sUseOldRecon = _recordBuffer2.ReadStringRaw(muOffUseOldRecon, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffUseOldRecon, 1)
        End Set
    End Property
    ''' <summary>
    ''' Four bytes, 2168 to 2171.
    ''' </summary>
    Public Property lNextNoteID() As Integer Implements DalleNex.IMTACENTRecord.lNextNoteID
        Get
            lNextNoteID = _recordBuffer2.ReadInt32(muOffNextNoteID)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, muOffNextNoteID)
        End Set
    End Property
    ''' <summary>
    ''' Four bytes, 2172 to 2175.
    ''' </summary>
    Public Property lNextCallID() As Integer Implements DalleNex.IMTACENTRecord.lNextCallID
        Get
            lNextCallID = _recordBuffer2.ReadInt32(muOffNextCallID)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, muOffNextCallID)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 2176.
    ''' </summary>
    Public Property sInvPaperType() As String Implements DalleNex.IMTACENTRecord.sInvPaperType
        Get
            sInvPaperType = _recordBuffer2.ReadStringRaw(muOffInvPaperType, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffInvPaperType, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 2177.
    ''' </summary>
    Public Property sStmtPaperType() As String Implements DalleNex.IMTACENTRecord.sStmtPaperType
        Get
            sStmtPaperType = _recordBuffer2.ReadStringRaw(muOffStmtPaperType, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffStmtPaperType, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 2178. It is separate from sPrtNow at 1567.
    ''' </summary>
    Public Property sPOPrtNow() As String Implements DalleNex.IMTACENTRecord.sPOPrtNow
        Get
            sPOPrtNow = _recordBuffer2.ReadStringRaw(muOffPOPrtNow, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffPOPrtNow, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 2179.
    ''' </summary>
    Public Property sOverallDisc() As String Implements DalleNex.IMTACENTRecord.sOverallDisc
        Get
            sOverallDisc = _recordBuffer2.ReadStringRaw(muOffOverallDisc, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffOverallDisc, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 2180.
    ''' </summary>
    Public Property sEnableProjectCosting() As String Implements DalleNex.IMTACENTRecord.sEnableProjectCosting
        Get
            sEnableProjectCosting = _recordBuffer2.ReadStringRaw(muOffEnableProjectCosting, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffEnableProjectCosting, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 2181.
    ''' </summary>
    Public Property sMultiDisc() As String Implements DalleNex.IMTACENTRecord.sMultiDisc
        Get
            sMultiDisc = _recordBuffer2.ReadStringRaw(muOffMultiDisc, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffMultiDisc, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 2182.
    ''' </summary>
    Public Property sODueOperationMode() As String Implements DalleNex.IMTACENTRecord.sODueOperationMode
        Get
            sODueOperationMode = _recordBuffer2.ReadStringRaw(muOffODueOperationMode, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffODueOperationMode, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 2183.
    ''' </summary>
    Public Property sODuePrintNoticeOn() As String Implements DalleNex.IMTACENTRecord.sODuePrintNoticeOn
        Get
            sODuePrintNoticeOn = _recordBuffer2.ReadStringRaw(muOffODuePrintNoticeOn, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffODuePrintNoticeOn, 1)
        End Set
    End Property
    ''' <summary>
    ''' Eight-byte Decimal at 2184 to 2191, directly followed by the Short at muOffODueDefTerms,
    ''' 2192.
    ''' </summary>
    Public Property cODueMinOSBal() As Decimal Implements DalleNex.IMTACENTRecord.cODueMinOSBal
        Get
            cODueMinOSBal = _recordBuffer2.ReadDecimal(muOffODueMinOSBal)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, muOffODueMinOSBal)
        End Set
    End Property
    ''' <summary>
    ''' A Short at 2192 and 2193.
    ''' </summary>
    Public Property iODueDefTerms() As Short Implements DalleNex.IMTACENTRecord.iODueDefTerms
        Get
            iODueDefTerms = _recordBuffer2.ReadInt16(muOffODueDefTerms)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, muOffODueDefTerms)
        End Set
    End Property
    ''' <summary>
    ''' Width 198, not 200, because muOffMinMargPerc starts at 2392 = 2194 + 198.
    ''' </summary>
    Public Property sODueNoticeText() As String Implements DalleNex.IMTACENTRecord.sODueNoticeText
        Get
            sODueNoticeText = _recordBuffer2.ReadStringRaw(muOffODueNoticeText, 198)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffODueNoticeText, 198)
        End Set
    End Property
    ''' <summary>
    ''' A 4-byte Single from 2392.
    ''' </summary>
    Public Property sngMinMargPerc() As Single Implements DalleNex.IMTACENTRecord.sngMinMargPerc
        Get
            sngMinMargPerc = _recordBuffer2.ReadSingle(muOffMinMargPerc)
        End Get
        Set(ByVal Value As Single)
            _recordBuffer2.WriteSingle(Value, muOffMinMargPerc)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 2396.
    ''' </summary>
    Public Property sOpBalDef() As String Implements DalleNex.IMTACENTRecord.sOpBalDef
        Get
            sOpBalDef = _recordBuffer2.ReadStringRaw(muOffOpBalDef, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffOpBalDef, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 2397.
    ''' </summary>
    Public Property sPOCostingType() As String Implements DalleNex.IMTACENTRecord.sPOCostingType
        Get
            sPOCostingType = _recordBuffer2.ReadStringRaw(muOffPOCostingType, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffPOCostingType, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 2398.
    ''' </summary>
    Public Property sReptDefNoteType() As String Implements DalleNex.IMTACENTRecord.sReptDefNoteType
        Get
            sReptDefNoteType = _recordBuffer2.ReadStringRaw(muOffReptDefNoteType, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffReptDefNoteType, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 2399.
    ''' </summary>
    Public Property sIntelliRange() As String Implements DalleNex.IMTACENTRecord.sIntelliRange
        Get
            sIntelliRange = _recordBuffer2.ReadStringRaw(muOffIntelliRange, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffIntelliRange, 1)
        End Set
    End Property
    ''' <summary>
    ''' Twenty bytes, 2400 to 2419.
    ''' </summary>
    Public Property sCoRegNum() As String Implements DalleNex.IMTACENTRecord.sCoRegNum
        Get
            sCoRegNum = _recordBuffer2.ReadStringRaw(muOffCoRegNum, 20)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffCoRegNum, 20)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 2420.
    ''' </summary>
    Public Property sPODescPrintMode() As String Implements DalleNex.IMTACENTRecord.sPODescPrintMode
        Get
            sPODescPrintMode = _recordBuffer2.ReadStringRaw(muOffPODescPrintMode, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffPODescPrintMode, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 2421, the first of six e-mail address flags.
    ''' </summary>
    Public Property sDocEmailAddrQuo() As String Implements DalleNex.IMTACENTRecord.sDocEmailAddrQuo
        Get
            sDocEmailAddrQuo = _recordBuffer2.ReadStringRaw(muOffSOEmailAddrQuo, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffSOEmailAddrQuo, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 2422.
    ''' </summary>
    Public Property sDocEmailAddrPro() As String Implements DalleNex.IMTACENTRecord.sDocEmailAddrPro
        Get
            sDocEmailAddrPro = _recordBuffer2.ReadStringRaw(muOffSOEmailAddrPro, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffSOEmailAddrPro, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 2423.
    ''' </summary>
    Public Property sDocEmailAddrAck() As String Implements DalleNex.IMTACENTRecord.sDocEmailAddrAck
        Get
            sDocEmailAddrAck = _recordBuffer2.ReadStringRaw(muOffSOEmailAddrAck, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffSOEmailAddrAck, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 2424.
    ''' </summary>
    Public Property sDocEmailAddrInv() As String Implements DalleNex.IMTACENTRecord.sDocEmailAddrInv
        Get
            sDocEmailAddrInv = _recordBuffer2.ReadStringRaw(muOffSOEmailAddrInv, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffSOEmailAddrInv, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 2425.
    ''' </summary>
    Public Property sDocEmailAddrStm() As String Implements DalleNex.IMTACENTRecord.sDocEmailAddrStm
        Get
            sDocEmailAddrStm = _recordBuffer2.ReadStringRaw(muOffSOEmailAddrStm, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffSOEmailAddrStm, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 2426. Its constant has a PO prefix, where the five before it have SO.
    ''' </summary>
    Public Property sDocEmailAddrPur() As String Implements DalleNex.IMTACENTRecord.sDocEmailAddrPur
        Get
            sDocEmailAddrPur = _recordBuffer2.ReadStringRaw(muOffPOEmailAddrPur, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffPOEmailAddrPur, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 2427.
    ''' </summary>
    Public Property sAutoStockOption() As String Implements DalleNex.IMTACENTRecord.sAutoStockOption
        Get
            sAutoStockOption = _recordBuffer2.ReadStringRaw(muOffAutoStockOption, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffAutoStockOption, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 2428.
    ''' </summary>
    Public Property sExplodeAssembly() As String Implements DalleNex.IMTACENTRecord.sExplodeAssembly
        Get
            sExplodeAssembly = _recordBuffer2.ReadStringRaw(muOffExplodeAssembly, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffExplodeAssembly, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 2429.
    ''' </summary>
    Public Property sFixVatECSLDate() As String Implements DalleNex.IMTACENTRecord.sFixVatECSLDate
        Get
            sFixVatECSLDate = _recordBuffer2.ReadStringRaw(muOffFixVatECSLDate, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffFixVatECSLDate, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 2430.
    ''' </summary>
    Public Property sWarnOnLowMargin() As String Implements DalleNex.IMTACENTRecord.sWarnOnLowMargin
        Get
            sWarnOnLowMargin = _recordBuffer2.ReadStringRaw(muOffWarnOnLowMargin, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffWarnOnLowMargin, 1)
        End Set
    End Property
    ''' <summary>
    ''' Three 20-byte descriptions with bounds 1 to 3: 60 bytes, 2431 to 2490. The next field is at
    ''' 2491.
    ''' </summary>
    Public Property sProjAnalDesc(ByVal x As Integer) As String Implements DalleNex.IMTACENTRecord.sProjAnalDesc
        Get
            ' The same arguments as sPriceName apart from the base, 2431. Both use a 20-byte width
            ' and bounds 1 to 3.
            sProjAnalDesc = _recordBuffer2.ReadStringField(muOffProjAnalDesc, x, 20, ResourceStrings.Lookup(1287122163), 1, 3)
        End Get
        Set(ByVal Value As String)
            ' Mirrors the Get, so a description written for x is read back for x.
            _recordBuffer2.WriteStringField(Value, muOffProjAnalDesc, x, 20, ResourceStrings.Lookup(1287122163), 1, 3)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 2491.
    ''' </summary>
    Public Property sEmailDisableResolveName() As String Implements DalleNex.IMTACENTRecord.sEmailDisableResolveName
        Get
            sEmailDisableResolveName = _recordBuffer2.ReadStringRaw(muOffSOEmailDisableResolveName, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffSOEmailDisableResolveName, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 2492.
    ''' </summary>
    Public Property sPrintCOPYWatermark() As String Implements DalleNex.IMTACENTRecord.sPrintCOPYWatermark
        Get
            sPrintCOPYWatermark = _recordBuffer2.ReadStringRaw(muOffPrintCOPYWatermark, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffPrintCOPYWatermark, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 2493.
    ''' </summary>
    Public Property sAllowPartialShipTextEdit() As String Implements DalleNex.IMTACENTRecord.sAllowPartialShipTextEdit
        Get
            sAllowPartialShipTextEdit = _recordBuffer2.ReadStringRaw(muOffSOAllowPartialShipTextEdit, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffSOAllowPartialShipTextEdit, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 2494.
    ''' </summary>
    Public Property sEnableProjectCostingVATSupport() As String Implements DalleNex.IMTACENTRecord.sEnableProjectCostingVATSupport
        Get
            sEnableProjectCostingVATSupport = _recordBuffer2.ReadStringRaw(muOffEnableProjectCostingVATSupport, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffEnableProjectCostingVATSupport, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 2495.
    ''' </summary>
    Public Property sShowBSDStationery() As String Implements DalleNex.IMTACENTRecord.sShowBSDStationery
        Get
            sShowBSDStationery = _recordBuffer2.ReadStringRaw(muOffShowBSDStationery, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffShowBSDStationery, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 2496.
    ''' </summary>
    Public Property sAllowInvoicingCompletedPOs() As String Implements DalleNex.IMTACENTRecord.sAllowInvoicingCompletedPOs
        Get
            sAllowInvoicingCompletedPOs = _recordBuffer2.ReadStringRaw(muOffAllowInvoicingCompletedPOs, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffAllowInvoicingCompletedPOs, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 2497.
    ''' </summary>
    Public Property sAllowReceivingCompletedPOs() As String Implements DalleNex.IMTACENTRecord.sAllowReceivingCompletedPOs
        Get
            sAllowReceivingCompletedPOs = _recordBuffer2.ReadStringRaw(muOffAllowReceivingCompletedPOs, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffAllowReceivingCompletedPOs, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 2498.
    ''' </summary>
    Public Property sPrintFrom611Dest() As String Implements DalleNex.IMTACENTRecord.sPrintFrom611Dest
        Get
            sPrintFrom611Dest = _recordBuffer2.ReadStringRaw(muOffPrintFrom611Dest, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffPrintFrom611Dest, 1)
        End Set
    End Property
    ''' <summary>
    ''' Twenty bytes, 2499 to 2518.
    ''' </summary>
    Public Property sRetailGrossPriceName() As String Implements DalleNex.IMTACENTRecord.sRetailGrossPriceName
        Get
            sRetailGrossPriceName = _recordBuffer2.ReadStringRaw(muOffRetailGrossPriceName, 20)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffRetailGrossPriceName, 20)
        End Set
    End Property
    ''' <summary>
    ''' Eighty bytes, 2519 to 2598.
    ''' </summary>
    Public Property sRSSFeedURL() As String Implements DalleNex.IMTACENTRecord.sRSSFeedURL
        Get
            sRSSFeedURL = _recordBuffer2.ReadStringRaw(muOffRSSFeedURL, 80)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffRSSFeedURL, 80)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 2599.
    ''' </summary>
    Public Property sSLRecAutoAlloc() As String Implements DalleNex.IMTACENTRecord.sSLRecAutoAlloc
        Get
            sSLRecAutoAlloc = _recordBuffer2.ReadStringRaw(muOffSLRecAutoAlloc, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffSLRecAutoAlloc, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 2600.
    ''' </summary>
    Public Property sSLRecDefaultAllocOption() As String Implements DalleNex.IMTACENTRecord.sSLRecDefaultAllocOption
        Get
            sSLRecDefaultAllocOption = _recordBuffer2.ReadStringRaw(muOffSLRecDefaultAllocOption, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffSLRecDefaultAllocOption, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 2601.
    ''' </summary>
    Public Property sSLRecOnDblClickOption() As String Implements DalleNex.IMTACENTRecord.sSLRecOnDblClickOption
        Get
            sSLRecOnDblClickOption = _recordBuffer2.ReadStringRaw(muOffSLRecOnDblClickOption, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffSLRecOnDblClickOption, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 2602.
    ''' </summary>
    Public Property sPLPmtAutoAlloc() As String Implements DalleNex.IMTACENTRecord.sPLPmtAutoAlloc
        Get
            sPLPmtAutoAlloc = _recordBuffer2.ReadStringRaw(muOffPLPmtAutoAlloc, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffPLPmtAutoAlloc, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 2603.
    ''' </summary>
    Public Property sPLPmtDefaultAllocOption() As String Implements DalleNex.IMTACENTRecord.sPLPmtDefaultAllocOption
        Get
            sPLPmtDefaultAllocOption = _recordBuffer2.ReadStringRaw(muOffPLPmtDefaultAllocOption, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffPLPmtDefaultAllocOption, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 2604.
    ''' </summary>
    Public Property sPLPmtOnDblClickOption() As String Implements DalleNex.IMTACENTRecord.sPLPmtOnDblClickOption
        Get
            sPLPmtOnDblClickOption = _recordBuffer2.ReadStringRaw(muOffPLPmtOnDblClickOption, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffPLPmtOnDblClickOption, 1)
        End Set
    End Property
    ''' <summary>
    ''' Three 20-byte descriptions with bounds 1 to 3, 2605 to 2664. muOffDRANOVANNav follows at
    ''' 2665.
    ''' </summary>
    Public Property sFixedAssetAnalDesc(ByVal x As Integer) As String Implements DalleNex.IMTACENTRecord.sFixedAssetAnalDesc
        Get
            ' The same arguments as sProjAnalDesc apart from the base, 2605.
            sFixedAssetAnalDesc = _recordBuffer2.ReadStringField(muOffFixedAssetAnalDesc, x, 20, ResourceStrings.Lookup(1287122163), 1, 3)
        End Get
        Set(ByVal Value As String)
            ' Mirrors the Get, so the two stay in step.
            _recordBuffer2.WriteStringField(Value, muOffFixedAssetAnalDesc, x, 20, ResourceStrings.Lookup(1287122163), 1, 3)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 2665.
    ''' </summary>
    Public Property sDRANOVANNav() As String Implements DalleNex.IMTACENTRecord.sDRANOVANNav
        Get
            sDRANOVANNav = _recordBuffer2.ReadStringRaw(muOffDRANOVANNav, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffDRANOVANNav, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 2666.
    ''' </summary>
    Public Property sCISEnabled() As String Implements DalleNex.IMTACENTRecord.sCISEnabled
        Get
            sCISEnabled = _recordBuffer2.ReadStringRaw(muOffCISEnabled, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffCISEnabled, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 2667.
    ''' </summary>
    Public Property sCISCoStatus() As String Implements DalleNex.IMTACENTRecord.sCISCoStatus
        Get
            sCISCoStatus = _recordBuffer2.ReadStringRaw(muOffCISCoStatus, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffCISCoStatus, 1)
        End Set
    End Property
    ''' <summary>
    ''' Ten bytes, 2668 to 2677.
    ''' </summary>
    Public Property sCISUTR() As String Implements DalleNex.IMTACENTRecord.sCISUTR
        Get
            sCISUTR = _recordBuffer2.ReadStringRaw(muOffCISUTR, 10)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffCISUTR, 10)
        End Set
    End Property
    ''' <summary>
    ''' Three bytes from 2678. Writing this part does not update sCISAORef.
    ''' </summary>
    Public Property sCISAORefPt1() As String Implements DalleNex.IMTACENTRecord.sCISAORefPt1
        Get
            sCISAORefPt1 = _recordBuffer2.ReadStringRaw(muOffCISAORefPt1, 3)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffCISAORefPt1, 3)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 2681.
    ''' </summary>
    Public Property sCISAORefPt2() As String Implements DalleNex.IMTACENTRecord.sCISAORefPt2
        Get
            sCISAORefPt2 = _recordBuffer2.ReadStringRaw(muOffCISAORefPt2, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffCISAORefPt2, 1)
        End Set
    End Property
    ''' <summary>
    ''' Eight bytes from 2682.
    ''' </summary>
    Public Property sCISAORefPt3() As String Implements DalleNex.IMTACENTRecord.sCISAORefPt3
        Get
            sCISAORefPt3 = _recordBuffer2.ReadStringRaw(muOffCISAORefPt3, 8)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffCISAORefPt3, 8)
        End Set
    End Property
    ''' <summary>
    ''' The combined AO reference has its own 13 bytes, 2690 to 2702. It is separate from the three
    ''' parts at 2678 (3 bytes), 2681 (1 byte) and 2682 (8 bytes). Writing the parts leaves these
    ''' bytes alone, and writing this leaves the parts alone. Keeping the two forms in step is the
    ''' caller's job.
    ''' </summary>
    Public Property sCISAORef() As String Implements DalleNex.IMTACENTRecord.sCISAORef
        Get
            sCISAORef = _recordBuffer2.ReadStringRaw(muOffCISAORef, 13)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffCISAORef, 13)
        End Set
    End Property
    ''' <summary>
    ''' Three bytes from 2703. Writing this part does not update sCISERRef.
    ''' </summary>
    Public Property sCISERRefPt1() As String Implements DalleNex.IMTACENTRecord.sCISERRefPt1
        Get
            sCISERRefPt1 = _recordBuffer2.ReadStringRaw(muOffCISERRefPt1, 3)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffCISERRefPt1, 3)
        End Set
    End Property
    ''' <summary>
    ''' Ten bytes from 2706.
    ''' </summary>
    Public Property sCISERRefPt2() As String Implements DalleNex.IMTACENTRecord.sCISERRefPt2
        Get
            sCISERRefPt2 = _recordBuffer2.ReadStringRaw(muOffCISERRefPt2, 10)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffCISERRefPt2, 10)
        End Set
    End Property
    ''' <summary>
    ''' The combined ER reference has its own 14 bytes, 2716 to 2729. It is separate from the parts
    ''' at 2703 (3 bytes) and 2706 (10 bytes). As with the AO reference, the parts and the whole are
    ''' stored independently.
    ''' </summary>
    Public Property sCISERRef() As String Implements DalleNex.IMTACENTRecord.sCISERRef
        Get
            sCISERRef = _recordBuffer2.ReadStringRaw(muOffCISERRef, 14)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffCISERRef, 14)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 2730.
    ''' </summary>
    Public Property sCISFixUpCent() As String Implements DalleNex.IMTACENTRecord.sCISFixUpCent
        Get
            sCISFixUpCent = _recordBuffer2.ReadStringRaw(muOffCISFixUpCent, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffCISFixUpCent, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 2731.
    ''' </summary>
    Public Property sCISUnused() As String Implements DalleNex.IMTACENTRecord.sCISUnused
        Get
            sCISUnused = _recordBuffer2.ReadStringRaw(muOffCISUnused, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffCISUnused, 1)
        End Set
    End Property
    ''' <summary>
    ''' Four bytes, 2732 to 2735.
    ''' </summary>
    Public Property lCISNLLiability() As Integer Implements DalleNex.IMTACENTRecord.lCISNLLiability
        Get
            lCISNLLiability = _recordBuffer2.ReadInt32(muOffCISNLLiability)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, muOffCISNLLiability)
        End Set
    End Property
    ''' <summary>
    ''' Twenty bytes from 2736, the first field of the e-submission block.
    ''' </summary>
    Public Property sCISeSubUserID() As String Implements DalleNex.IMTACENTRecord.sCISeSubUserID
        Get
            sCISeSubUserID = _recordBuffer2.ReadStringRaw(muOffCISeSubUserID, 20)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffCISeSubUserID, 20)
        End Set
    End Property
    ''' <summary>
    ''' Twenty bytes from 2756.
    ''' </summary>
    Public Property sCISeSubPassword() As String Implements DalleNex.IMTACENTRecord.sCISeSubPassword
        Get
            sCISeSubPassword = _recordBuffer2.ReadStringRaw(muOffCISeSubPassword, 20)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffCISeSubPassword, 20)
        End Set
    End Property
    ''' <summary>
    ''' Thirty-five bytes from 2776.
    ''' </summary>
    Public Property sCISeSubForename() As String Implements DalleNex.IMTACENTRecord.sCISeSubForename
        Get
            sCISeSubForename = _recordBuffer2.ReadStringRaw(muOffCISeSubForename, 35)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffCISeSubForename, 35)
        End Set
    End Property
    ''' <summary>
    ''' Thirty-five bytes from 2811.
    ''' </summary>
    Public Property sCISeSubSurname() As String Implements DalleNex.IMTACENTRecord.sCISeSubSurname
        Get
            sCISeSubSurname = _recordBuffer2.ReadStringRaw(muOffCISeSubSurname, 35)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffCISeSubSurname, 35)
        End Set
    End Property
    ''' <summary>
    ''' Twenty bytes from 2846.
    ''' </summary>
    Public Property sCISeSubTelNo() As String Implements DalleNex.IMTACENTRecord.sCISeSubTelNo
        Get
            sCISeSubTelNo = _recordBuffer2.ReadStringRaw(muOffCISeSubTelNo, 20)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffCISeSubTelNo, 20)
        End Set
    End Property
    ''' <summary>
    ''' Sixty bytes from 2866, the last of the block.
    ''' </summary>
    Public Property sCISeSubEmail() As String Implements DalleNex.IMTACENTRecord.sCISeSubEmail
        Get
            sCISeSubEmail = _recordBuffer2.ReadStringRaw(muOffCISeSubEmail, 60)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffCISeSubEmail, 60)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 2926.
    ''' </summary>
    Public Property sMappingOn() As String Implements DalleNex.IMTACENTRecord.sMappingOn
        Get
            sMappingOn = _recordBuffer2.ReadStringRaw(muOffMappingOn, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffMappingOn, 1)
        End Set
    End Property
    ''' <summary>
    ''' Two hundred bytes, 2927 to 3126.
    ''' </summary>
    Public Property sLocateURL() As String Implements DalleNex.IMTACENTRecord.sLocateURL
        Get
            sLocateURL = _recordBuffer2.ReadStringRaw(muOffLocateURL, 200)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffLocateURL, 200)
        End Set
    End Property
    ''' <summary>
    ''' Two hundred bytes, 3127 to 3326.
    ''' </summary>
    Public Property sRouteURL() As String Implements DalleNex.IMTACENTRecord.sRouteURL
        Get
            sRouteURL = _recordBuffer2.ReadStringRaw(muOffRouteURL, 200)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffRouteURL, 200)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 3327.
    ''' </summary>
    Public Property sEnableRCSL() As String Implements DalleNex.IMTACENTRecord.sEnableRCSL
        Get
            sEnableRCSL = _recordBuffer2.ReadStringRaw(muOffEnableRCSL, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffEnableRCSL, 1)
        End Set
    End Property
    ''' <summary>
    ''' Eight-byte Decimal at 3328 to 3335, directly followed by the flag at
    ''' muOffSO611ShowProdDetails, 3336.
    ''' </summary>
    Public Property cRCSLDeminimisLimit() As Decimal Implements DalleNex.IMTACENTRecord.cRCSLDeminimisLimit
        Get
            cRCSLDeminimisLimit = _recordBuffer2.ReadDecimal(muOffRCSLDeminimisLimit)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, muOffRCSLDeminimisLimit)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 3336.
    ''' </summary>
    Public Property sSO611ShowProdDetails() As String Implements DalleNex.IMTACENTRecord.sSO611ShowProdDetails
        Get
            sSO611ShowProdDetails = _recordBuffer2.ReadStringRaw(muOffSO611ShowProdDetails, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffSO611ShowProdDetails, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 3337.
    ''' </summary>
    Public Property sProtxEnabled() As String Implements DalleNex.IMTACENTRecord.sProtxEnabled
        Get
            sProtxEnabled = _recordBuffer2.ReadStringRaw(muOffProtxEnabled, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffProtxEnabled, 1)
        End Set
    End Property
    ''' <summary>
    ''' Twenty-one bytes, 3338 to 3358.
    ''' </summary>
    Public Property sProtxVendorID() As String Implements DalleNex.IMTACENTRecord.sProtxVendorID
        Get
            sProtxVendorID = _recordBuffer2.ReadStringRaw(muOffProtxVendorID, 21)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffProtxVendorID, 21)
        End Set
    End Property
    ''' <summary>
    ''' Sixty bytes from 3359.
    ''' </summary>
    Public Property sProtxEmail() As String Implements DalleNex.IMTACENTRecord.sProtxEmail
        Get
            sProtxEmail = _recordBuffer2.ReadStringRaw(muOffProtxEmail, 60)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffProtxEmail, 60)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 3419.
    ''' </summary>
    Public Property sProtxCV2Enabled() As String Implements DalleNex.IMTACENTRecord.sProtxCV2Enabled
        Get
            sProtxCV2Enabled = _recordBuffer2.ReadStringRaw(muOffProtxCV2Enabled, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffProtxCV2Enabled, 1)
        End Set
    End Property
    ''' <summary>
    ''' Four bytes, 3420 to 3423.
    ''' </summary>
    Public Property sProtxCurrency() As String Implements DalleNex.IMTACENTRecord.sProtxCurrency
        Get
            sProtxCurrency = _recordBuffer2.ReadStringRaw(muOffProtxCurrency, 4)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffProtxCurrency, 4)
        End Set
    End Property
    ''' <summary>
    ''' Twenty bytes from 3424, the first field of the eVAT block, which mirrors the CIS block's
    ''' widths.
    ''' </summary>
    Public Property seVATUserID() As String Implements DalleNex.IMTACENTRecord.seVATUserID
        Get
            seVATUserID = _recordBuffer2.ReadStringRaw(muOffeVATUserID, 20)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffeVATUserID, 20)
        End Set
    End Property
    ''' <summary>
    ''' Twenty bytes from 3444.
    ''' </summary>
    Public Property seVATPassword() As String Implements DalleNex.IMTACENTRecord.seVATPassword
        Get
            seVATPassword = _recordBuffer2.ReadStringRaw(muOffeVATPassword, 20)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffeVATPassword, 20)
        End Set
    End Property
    ''' <summary>
    ''' Thirty-five bytes from 3464.
    ''' </summary>
    Public Property seVATForename() As String Implements DalleNex.IMTACENTRecord.seVATForename
        Get
            seVATForename = _recordBuffer2.ReadStringRaw(muOffeVATForename, 35)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffeVATForename, 35)
        End Set
    End Property
    ''' <summary>
    ''' Thirty-five bytes from 3499.
    ''' </summary>
    Public Property seVATSurname() As String Implements DalleNex.IMTACENTRecord.seVATSurname
        Get
            seVATSurname = _recordBuffer2.ReadStringRaw(muOffeVATSurname, 35)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffeVATSurname, 35)
        End Set
    End Property
    ''' <summary>
    ''' Twenty bytes from 3534.
    ''' </summary>
    Public Property seVATTelNo() As String Implements DalleNex.IMTACENTRecord.seVATTelNo
        Get
            seVATTelNo = _recordBuffer2.ReadStringRaw(muOffeVATTelNo, 20)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffeVATTelNo, 20)
        End Set
    End Property
    ''' <summary>
    ''' Sixty bytes from 3554.
    ''' </summary>
    Public Property seVATEmail() As String Implements DalleNex.IMTACENTRecord.seVATEmail
        Get
            seVATEmail = _recordBuffer2.ReadStringRaw(muOffeVATEmail, 60)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffeVATEmail, 60)
        End Set
    End Property
    ''' <summary>
    ''' Three bytes, 3614 to 3616. The 8-byte post code follows at 3617.
    ''' </summary>
    Public Property seVATBranchNo() As String Implements DalleNex.IMTACENTRecord.seVATBranchNo
        Get
            seVATBranchNo = _recordBuffer2.ReadStringRaw(muOffeVATBranchNo, 3)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffeVATBranchNo, 3)
        End Set
    End Property
    ''' <summary>
    ''' Eight bytes, 3617 to 3624. The backup warning flag follows at 3625.
    ''' </summary>
    Public Property seVATPostCode() As String Implements DalleNex.IMTACENTRecord.seVATPostCode
        Get
            seVATPostCode = _recordBuffer2.ReadStringRaw(muOffeVATPostCode, 8)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffeVATPostCode, 8)
        End Set
    End Property

    ''' <summary>
    ''' One byte, at 3625.
    ''' </summary>
    Public Property sBackupWarningEnabled() As String Implements DalleNex.IMTACENTRecord.sBackupWarningEnabled
        Get
            sBackupWarningEnabled = _recordBuffer2.ReadStringRaw(muOffBackupWarningEnabled, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffBackupWarningEnabled, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 3626.
    ''' </summary>
    Public Property sBackupAutoDocLib() As String Implements DalleNex.IMTACENTRecord.sBackupAutoDocLib
        Get
            sBackupAutoDocLib = _recordBuffer2.ReadStringRaw(muOffBackupAutoDocLib, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffBackupAutoDocLib, 1)
        End Set
    End Property
    ''' <summary>
    ''' A Short at 3628 and 3629.
    ''' </summary>
    Public Property iBackupWarningDays() As Short Implements DalleNex.IMTACENTRecord.iBackupWarningDays
        Get
            iBackupWarningDays = _recordBuffer2.ReadInt16(muOffBackupWarningDays)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, muOffBackupWarningDays)
        End Set
    End Property

    ''' <summary>
    ''' Twelve bytes, 3630 to 3641. The two single-byte fields at 3642 and 3643 follow.
    ''' </summary>
    Public Property sDUNSNumber() As String Implements DalleNex.IMTACENTRecord.sDUNSNumber
        Get
            sDUNSNumber = _recordBuffer2.ReadStringRaw(muOffDUNSNumber, 12)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffDUNSNumber, 12)
        End Set
    End Property

    ''' <summary>
    ''' Stored in the one byte at muOffUNUSED3642, 3642. No other property uses that byte.
    ''' </summary>
    Public Property sCISUseChqWriter() As String Implements DalleNex.IMTACENTRecord.sCISUseChqWriter
        Get
            sCISUseChqWriter = _recordBuffer2.ReadStringRaw(muOffUNUSED3642, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffUNUSED3642, 1)
        End Set
    End Property

    ''' <summary>
    ''' Stored in the one byte at muOffUNUSED3643, 3643. The next field,
    ''' muOffAddressCompressionMode, is at 3644.
    ''' </summary>
    Public Property sShow052DblEntryAdj() As String Implements DalleNex.IMTACENTRecord.sShow052DblEntryAdj
        Get
            sShow052DblEntryAdj = _recordBuffer2.ReadStringRaw(muOffUNUSED3643, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffUNUSED3643, 1)
        End Set
    End Property

    ''' <summary>
    ''' One byte, at 3644.
    ''' </summary>
    Public Property sAddressCompressionMode() As String Implements DalleNex.IMTACENTRecord.sAddressCompressionMode
        Get
            sAddressCompressionMode = _recordBuffer2.ReadStringRaw(muOffAddressCompressionMode, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffAddressCompressionMode, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 3645.
    ''' </summary>
    Public Property sCWODefPmtMethod() As String Implements DalleNex.IMTACENTRecord.sCWODefPmtMethod
        Get
            sCWODefPmtMethod = _recordBuffer2.ReadStringRaw(muOffCWODefPmtMethod, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffCWODefPmtMethod, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 3646, through muOffeVATECSLApplyStrictValid, a shorter name than the
    ''' property's.
    ''' </summary>
    Public Property seVATECSLApplyStrictValidation() As String Implements DalleNex.IMTACENTRecord.seVATECSLApplyStrictValidation
        Get
            seVATECSLApplyStrictValidation = _recordBuffer2.ReadStringRaw(muOffeVATECSLApplyStrictValid, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffeVATECSLApplyStrictValid, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 3647.
    ''' </summary>
    Public Property sVATScheme() As String Implements DalleNex.IMTACENTRecord.sVATScheme
        Get
            sVATScheme = _recordBuffer2.ReadStringRaw(muOffVATScheme, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffVATScheme, 1)
        End Set
    End Property
    ''' <summary>
    ''' Short stored at muOffVATFlatAssetCount, 3648 and 3649.
    ''' </summary>
    Public Property iVATFlatRateAssets() As Short Implements DalleNex.IMTACENTRecord.iVATFlatRateAssets
        Get
            iVATFlatRateAssets = _recordBuffer2.ReadInt16(muOffVATFlatAssetCount)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, muOffVATFlatAssetCount)
        End Set
    End Property
    ''' <summary>
    ''' Eight-byte Decimal at 3652 to 3659, directly followed by the rate array at muOffRTDRates,
    ''' 3660.
    ''' </summary>
    Public Property cVATFlatRateAssetThreshold() As Decimal Implements DalleNex.IMTACENTRecord.cVATFlatRateAssetThreshold
        Get
            cVATFlatRateAssetThreshold = _recordBuffer2.ReadDecimal(muOffVATFlatRateAssetThreshold)
        End Get
        Set(ByVal Value As Decimal)
            _recordBuffer2.WriteDecimal(Value, muOffVATFlatRateAssetThreshold)
        End Set
    End Property
    ''' <summary>
    ''' Indexed 0 to 10, which gives eleven Short values, 22 bytes, 3660 to 3681. The array stops
    ''' just before muOffExcelIntegration at 3682. Raising the upper bound means moving every later
    ''' field.
    ''' </summary>
    Public Property iRTDVATRates(ByVal x As Integer) As Short Implements DalleNex.IMTACENTRecord.iRTDVATRates
        Get
            ' ReadShortField receives bounds 0 and 10. Like iStmtAgeDays, this array counts from
            ' 0.
            iRTDVATRates = _recordBuffer2.ReadShortField(muOffRTDRates, x, ResourceStrings.Lookup(1287122163), 0, 10)
        End Get
        Set(ByVal Value As Short)
            ' The same 0-to-10 bounds as the Get, so index 0 is the first rate on both sides.
            _recordBuffer2.WriteShortField(Value, muOffRTDRates, x, ResourceStrings.Lookup(1287122163), 0, 10)
        End Set
    End Property

    ''' <summary>
    ''' One byte, at 3682.
    ''' </summary>
    Public Property sExcelIntegration() As String Implements DalleNex.IMTACENTRecord.sExcelIntegration
        Get
            sExcelIntegration = _recordBuffer2.ReadStringRaw(muOffExcelIntegration, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffExcelIntegration, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 3683.
    ''' </summary>
    Public Property sCreditStop() As String Implements DalleNex.IMTACENTRecord.sCreditStop
        Get
            sCreditStop = _recordBuffer2.ReadStringRaw(muOffCreditStop, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffCreditStop, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 3684.
    ''' </summary>
    Public Property sDisablePacioliLoginOverride() As String Implements DalleNex.IMTACENTRecord.sDisablePacioliLoginOverride
        Get
            sDisablePacioliLoginOverride = _recordBuffer2.ReadStringRaw(muOffDisablePacioliLoginOverride, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffDisablePacioliLoginOverride, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 3685, the first customer default.
    ''' </summary>
    Public Property sCustDefValediction() As String Implements DalleNex.IMTACENTRecord.sCustDefValediction
        Get
            sCustDefValediction = _recordBuffer2.ReadStringRaw(muOffCustDefValediction, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffCustDefValediction, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 3686.
    ''' </summary>
    Public Property sCustDefPrice() As String Implements DalleNex.IMTACENTRecord.sCustDefPrice
        Get
            sCustDefPrice = _recordBuffer2.ReadStringRaw(muOffCustDefPrice, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffCustDefPrice, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 3687.
    ''' </summary>
    Public Property sCustDefStatements() As String Implements DalleNex.IMTACENTRecord.sCustDefStatements
        Get
            sCustDefStatements = _recordBuffer2.ReadStringRaw(muOffCustDefStatements, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffCustDefStatements, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 3688.
    ''' </summary>
    Public Property sCustDefDynamicDiscount() As String Implements DalleNex.IMTACENTRecord.sCustDefDynamicDiscount
        Get
            sCustDefDynamicDiscount = _recordBuffer2.ReadStringRaw(muOffCustDefDynamicDiscount, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffCustDefDynamicDiscount, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 3689.
    ''' </summary>
    Public Property sCustDefSendMail() As String Implements DalleNex.IMTACENTRecord.sCustDefSendMail
        Get
            sCustDefSendMail = _recordBuffer2.ReadStringRaw(muOffCustDefSendMail, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffCustDefSendMail, 1)
        End Set
    End Property

    ''' <summary>
    ''' One byte, at 3690.
    ''' </summary>
    Public Property sCustDefInactive() As String Implements DalleNex.IMTACENTRecord.sCustDefInactive
        Get
            sCustDefInactive = _recordBuffer2.ReadStringRaw(muOffCustDefInactive, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffCustDefInactive, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 3691.
    ''' </summary>
    Public Property sCustDefVATtype() As String Implements DalleNex.IMTACENTRecord.sCustDefVATtype
        Get
            sCustDefVATtype = _recordBuffer2.ReadStringRaw(muOffCustDefVATtype, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffCustDefVATtype, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 3692, the last customer default in this group.
    ''' </summary>
    Public Property sCustDefRegistered() As String Implements DalleNex.IMTACENTRecord.sCustDefRegistered
        Get
            sCustDefRegistered = _recordBuffer2.ReadStringRaw(muOffCustDefRegistered, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffCustDefRegistered, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 3693, the first supplier default.
    ''' </summary>
    Public Property sSuppDefValediction() As String Implements DalleNex.IMTACENTRecord.sSuppDefValediction
        Get
            sSuppDefValediction = _recordBuffer2.ReadStringRaw(muOffSuppDefValediction, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffSuppDefValediction, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 3694.
    ''' </summary>
    Public Property sSuppDefSendMail() As String Implements DalleNex.IMTACENTRecord.sSuppDefSendMail
        Get
            sSuppDefSendMail = _recordBuffer2.ReadStringRaw(muOffSuppDefSendMail, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffSuppDefSendMail, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 3695.
    ''' </summary>
    Public Property sSuppDefInactive() As String Implements DalleNex.IMTACENTRecord.sSuppDefInactive
        Get
            sSuppDefInactive = _recordBuffer2.ReadStringRaw(muOffSuppDefInactive, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffSuppDefInactive, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 3696.
    ''' </summary>
    Public Property sSuppDefVATtype() As String Implements DalleNex.IMTACENTRecord.sSuppDefVATtype
        Get
            sSuppDefVATtype = _recordBuffer2.ReadStringRaw(muOffSuppDefVATtype, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffSuppDefVATtype, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 3697.
    ''' </summary>
    Public Property sSuppDefRegistered() As String Implements DalleNex.IMTACENTRecord.sSuppDefRegistered
        Get
            sSuppDefRegistered = _recordBuffer2.ReadStringRaw(muOffSuppDefRegistered, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffSuppDefRegistered, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 3698.
    ''' </summary>
    Public Property sSuppDefSubcontractor() As String Implements DalleNex.IMTACENTRecord.sSuppDefSubcontractor
        Get
            sSuppDefSubcontractor = _recordBuffer2.ReadStringRaw(muOffSuppDefSubcontractor, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffSuppDefSubcontractor, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 3699, the first product default.
    ''' </summary>
    Public Property sProdDefType() As String Implements DalleNex.IMTACENTRecord.sProdDefType
        Get
            sProdDefType = _recordBuffer2.ReadStringRaw(muOffProdDefType, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffProdDefType, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 3700.
    ''' </summary>
    Public Property sProdDefGoodsService() As String Implements DalleNex.IMTACENTRecord.sProdDefGoodsService
        Get
            sProdDefGoodsService = _recordBuffer2.ReadStringRaw(muOffProdDefGoodsService, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffProdDefGoodsService, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 3701.
    ''' </summary>
    Public Property sProdDefVATrate() As String Implements DalleNex.IMTACENTRecord.sProdDefVATrate
        Get
            sProdDefVATrate = _recordBuffer2.ReadStringRaw(muOffProdDefVATrate, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffProdDefVATrate, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 3702.
    ''' </summary>
    Public Property sProdDefDiscontinued() As String Implements DalleNex.IMTACENTRecord.sProdDefDiscontinued
        Get
            sProdDefDiscontinued = _recordBuffer2.ReadStringRaw(muOffProdDefDiscontinued, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffProdDefDiscontinued, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 3703.
    ''' </summary>
    Public Property sProdDefCommission() As String Implements DalleNex.IMTACENTRecord.sProdDefCommission
        Get
            sProdDefCommission = _recordBuffer2.ReadStringRaw(muOffProdDefCommission, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffProdDefCommission, 1)
        End Set
    End Property
    ''' <summary>
    ''' A Short at 3704 and 3705.
    ''' </summary>
    Public Property iCollexBank() As Short Implements DalleNex.IMTACENTRecord.iCollexBank
        Get
            iCollexBank = _recordBuffer2.ReadInt16(muOffCollexBank)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, muOffCollexBank)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 3706.
    ''' </summary>
    Public Property sDisplayPmtInstructions() As String Implements DalleNex.IMTACENTRecord.sDisplayPmtInstructions
        Get
            sDisplayPmtInstructions = _recordBuffer2.ReadStringRaw(muOffDisplayPmtInstructions, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffDisplayPmtInstructions, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 3707.
    ''' </summary>
    Public Property sDisplayOnProformas() As String Implements DalleNex.IMTACENTRecord.sDisplayOnProformas
        Get
            sDisplayOnProformas = _recordBuffer2.ReadStringRaw(muOffDisplayOnProformas, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffDisplayOnProformas, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 3708.
    ''' </summary>
    Public Property sDisplayOnInvoices() As String Implements DalleNex.IMTACENTRecord.sDisplayOnInvoices
        Get
            sDisplayOnInvoices = _recordBuffer2.ReadStringRaw(muOffDisplayOnInvoices, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffDisplayOnInvoices, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 3709.
    ''' </summary>
    Public Property sDisplayOnStatements() As String Implements DalleNex.IMTACENTRecord.sDisplayOnStatements
        Get
            sDisplayOnStatements = _recordBuffer2.ReadStringRaw(muOffDisplayOnStatements, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffDisplayOnStatements, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 3710.
    ''' </summary>
    Public Property sEmailDocFormat() As String Implements DalleNex.IMTACENTRecord.sEmailDocFormat
        Get
            sEmailDocFormat = _recordBuffer2.ReadStringRaw(muOffEmailDocFormat, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffEmailDocFormat, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 3711.
    ''' </summary>
    Public Property sEnableTransactions() As String Implements DalleNex.IMTACENTRecord.sEnableTransactions
        Get
            sEnableTransactions = _recordBuffer2.ReadStringRaw(muOffEnableTransactions, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffEnableTransactions, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 3712.
    ''' </summary>
    Public Property sSLRememberNLDist() As String Implements DalleNex.IMTACENTRecord.sSLRememberNLDist
        Get
            sSLRememberNLDist = _recordBuffer2.ReadStringRaw(muOffSLRememberNLDist, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffSLRememberNLDist, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 3713.
    ''' </summary>
    Public Property sPLRememberNLDist() As String Implements DalleNex.IMTACENTRecord.sPLRememberNLDist
        Get
            sPLRememberNLDist = _recordBuffer2.ReadStringRaw(muOffPLRememberNLDist, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffPLRememberNLDist, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte at muOffSLRecycleBinNotes, 3714. The property name has no SL prefix.
    ''' </summary>
    Public Property sRecycleBinNotes() As String Implements DalleNex.IMTACENTRecord.sRecycleBinNotes
        Get
            sRecycleBinNotes = _recordBuffer2.ReadStringRaw(muOffSLRecycleBinNotes, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffSLRecycleBinNotes, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 3715.
    ''' </summary>
    Public Property sSuppRemittancePaperType() As String Implements DalleNex.IMTACENTRecord.sSuppRemittancePaperType
        Get
            sSuppRemittancePaperType = _recordBuffer2.ReadStringRaw(muOffSuppRemittancePaperType, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffSuppRemittancePaperType, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 3716.
    ''' </summary>
    Public Property sCustDefAlsoSupp() As String Implements DalleNex.IMTACENTRecord.sCustDefAlsoSupp
        Get
            sCustDefAlsoSupp = _recordBuffer2.ReadStringRaw(muOffCustDefAlsoSupp, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffCustDefAlsoSupp, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 3717.
    ''' </summary>
    Public Property sCustDefContactType() As String Implements DalleNex.IMTACENTRecord.sCustDefContactType
        Get
            sCustDefContactType = _recordBuffer2.ReadStringRaw(muOffCustDefContactType, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffCustDefContactType, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 3718.
    ''' </summary>
    Public Property sSuppDefAlsoCust() As String Implements DalleNex.IMTACENTRecord.sSuppDefAlsoCust
        Get
            sSuppDefAlsoCust = _recordBuffer2.ReadStringRaw(muOffSuppDefAlsoCust, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffSuppDefAlsoCust, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 3719.
    ''' </summary>
    Public Property sSuppDefContactType() As String Implements DalleNex.IMTACENTRecord.sSuppDefContactType
        Get
            sSuppDefContactType = _recordBuffer2.ReadStringRaw(muOffSuppDefContactType, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffSuppDefContactType, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 3720.
    ''' </summary>
    Public Property sProdDefIntrastat() As String Implements DalleNex.IMTACENTRecord.sProdDefIntrastat
        Get
            sProdDefIntrastat = _recordBuffer2.ReadStringRaw(muOffProdDefIntrastat, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffProdDefIntrastat, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 3721.
    ''' </summary>
    Public Property sConfigurationRequired() As String Implements DalleNex.IMTACENTRecord.sConfigurationRequired
        Get
            sConfigurationRequired = _recordBuffer2.ReadStringRaw(muOffConfigurationRequired, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffConfigurationRequired, 1)
        End Set
    End Property
    ''' <summary>
    ''' A Short at 3722 and 3723.
    ''' </summary>
    Public Property iMultiFormBoxOption() As Short Implements DalleNex.IMTACENTRecord.iMultiFormBoxOption
        Get
            iMultiFormBoxOption = _recordBuffer2.ReadInt16(muOffMultiFormBoxOption)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, muOffMultiFormBoxOption)
        End Set
    End Property
    ''' <summary>
    ''' Four bytes, 3724 to 3727.
    ''' </summary>
    Public Property lTransactionLevel() As Integer Implements DalleNex.IMTACENTRecord.lTransactionLevel
        Get
            lTransactionLevel = _recordBuffer2.ReadInt32(muOffTransactionLevel)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, muOffTransactionLevel)
        End Set
    End Property
    ''' <summary>
    ''' A Short at 3728 and 3729.
    ''' </summary>
    Public Property iPrevProdMajorVer() As Short Implements DalleNex.IMTACENTRecord.iPrevProdMajorVer
        Get
            iPrevProdMajorVer = _recordBuffer2.ReadInt16(muOffPrevProdMajorVer)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, muOffPrevProdMajorVer)
        End Set
    End Property
    ''' <summary>
    ''' A Short at 3730 and 3731.
    ''' </summary>
    Public Property iPrevProdMinorVer() As Short Implements DalleNex.IMTACENTRecord.iPrevProdMinorVer
        Get
            iPrevProdMinorVer = _recordBuffer2.ReadInt16(muOffPrevProdMinorVer)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, muOffPrevProdMinorVer)
        End Set
    End Property
    ''' <summary>
    ''' Four bytes, 3732 to 3735.
    ''' </summary>
    Public Property dPrevProdUpgraded() As Integer Implements DalleNex.IMTACENTRecord.dPrevProdUpgraded
        Get
            dPrevProdUpgraded = _recordBuffer2.ReadInt32(muOffPrevProdUpgraded)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, muOffPrevProdUpgraded)
        End Set
    End Property
    ''' <summary>
    ''' Sixteen bytes, 3736 to 3751. The plural caption takes the next 16 bytes.
    ''' </summary>
    Public Property sCustomerCaption() As String Implements DalleNex.IMTACENTRecord.sCustomerCaption
        Get
            sCustomerCaption = _recordBuffer2.ReadStringRaw(muOffCustomerCaption, 16)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffCustomerCaption, 16)
        End Set
    End Property
    ''' <summary>
    ''' Sixteen bytes, 3752 to 3767.
    ''' </summary>
    Public Property sCustomerCaptionPlural() As String Implements DalleNex.IMTACENTRecord.sCustomerCaptionPlural
        Get
            sCustomerCaptionPlural = _recordBuffer2.ReadStringRaw(muOffCustomerCaptionPlural, 16)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffCustomerCaptionPlural, 16)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 3768.
    ''' </summary>
    Public Property sSOPrintCollate() As String Implements DalleNex.IMTACENTRecord.sSOPrintCollate
        Get
            sSOPrintCollate = _recordBuffer2.ReadStringRaw(muOffSOPrintCollate, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffSOPrintCollate, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 3769.
    ''' </summary>
    Public Property sVATReturnStartWizard() As String Implements DalleNex.IMTACENTRecord.sVATReturnStartWizard
        Get
            sVATReturnStartWizard = _recordBuffer2.ReadStringRaw(muOffVATReturnStartWizard, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffVATReturnStartWizard, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 3770.
    ''' </summary>
    Public Property sVATReturnAllowAdjustments() As String Implements DalleNex.IMTACENTRecord.sVATReturnAllowAdjustments
        Get
            sVATReturnAllowAdjustments = _recordBuffer2.ReadStringRaw(muOffVATReturnAllowAdjustments, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffVATReturnAllowAdjustments, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 3771.
    ''' </summary>
    Public Property sUseQuickLogin() As String Implements DalleNex.IMTACENTRecord.sUseQuickLogin
        Get
            sUseQuickLogin = _recordBuffer2.ReadStringRaw(muOffUseQuickLogin, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffUseQuickLogin, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 3772.
    ''' </summary>
    Public Property sEnableDynDisc() As String Implements DalleNex.IMTACENTRecord.sEnableDynDisc
        Get
            sEnableDynDisc = _recordBuffer2.ReadStringRaw(muOffEnableDynDisc, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffEnableDynDisc, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 3773.
    ''' </summary>
    Public Property sHMRCRegistered() As String Implements DalleNex.IMTACENTRecord.sHMRCRegistered
        Get
            sHMRCRegistered = _recordBuffer2.ReadStringRaw(muOffHMRCRegistered, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffHMRCRegistered, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 3774.
    ''' </summary>
    Public Property sHMRCsameCIS() As String Implements DalleNex.IMTACENTRecord.sHMRCsameCIS
        Get
            sHMRCsameCIS = _recordBuffer2.ReadStringRaw(muOffHMRCsameCIS, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffHMRCsameCIS, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 3775.
    ''' </summary>
    Public Property sUseBackColour() As String Implements DalleNex.IMTACENTRecord.sUseBackColour
        Get
            sUseBackColour = _recordBuffer2.ReadStringRaw(muOffUseBackColour, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffUseBackColour, 1)
        End Set
    End Property
    ''' <summary>
    ''' Four bytes, 3776 to 3779.
    ''' </summary>
    Public Property lBackColour() As Integer Implements DalleNex.IMTACENTRecord.lBackColour
        Get
            lBackColour = _recordBuffer2.ReadInt32(muOffBackColour)
        End Get
        Set(ByVal Value As Integer)
            _recordBuffer2.WriteInt32(Value, muOffBackColour)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 3780.
    ''' </summary>
    Public Property sCustDefCashOnlyAcc() As String Implements DalleNex.IMTACENTRecord.sCustDefCashOnlyAcc
        Get
            sCustDefCashOnlyAcc = _recordBuffer2.ReadStringRaw(muOffCustDefCashOnlyAcc, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffCustDefCashOnlyAcc, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 3781.
    ''' </summary>
    Public Property sSuppDefCashOnlyAcc() As String Implements DalleNex.IMTACENTRecord.sSuppDefCashOnlyAcc
        Get
            sSuppDefCashOnlyAcc = _recordBuffer2.ReadStringRaw(muOffSuppDefCashOnlyAcc, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffSuppDefCashOnlyAcc, 1)
        End Set
    End Property
    ''' <summary>
    ''' A Short at 3782 and 3783.
    ''' </summary>
    Public Property iSLDefDaysToPay() As Short Implements DalleNex.IMTACENTRecord.iSLDefDaysToPay
        Get
            iSLDefDaysToPay = _recordBuffer2.ReadInt16(muOffSLDefDaysToPay)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, muOffSLDefDaysToPay)
        End Set
    End Property
    ''' <summary>
    ''' A Short at 3784 and 3785.
    ''' </summary>
    Public Property iPLDefDaysToPay() As Short Implements DalleNex.IMTACENTRecord.iPLDefDaysToPay
        Get
            iPLDefDaysToPay = _recordBuffer2.ReadInt16(muOffPLDefDaysToPay)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, muOffPLDefDaysToPay)
        End Set
    End Property
    ''' <summary>
    ''' Eighty bytes, 3786 to 3865.
    ''' </summary>
    Public Property sECBFeedURL() As String Implements DalleNex.IMTACENTRecord.sECBFeedURL
        Get
            sECBFeedURL = _recordBuffer2.ReadStringRaw(muOffECBFeedURL, 80)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffECBFeedURL, 80)
        End Set
    End Property
    ''' <summary>
    ''' Three bytes, 3866 to 3868.
    ''' </summary>
    Public Property sPrevProdID() As String Implements DalleNex.IMTACENTRecord.sPrevProdID
        Get
            sPrevProdID = _recordBuffer2.ReadStringRaw(muOffPrevProdID, 3)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffPrevProdID, 3)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 3869.
    ''' </summary>
    Public Property sAutoCalcBBF() As String Implements DalleNex.IMTACENTRecord.sAutoCalcBBF
        Get
            sAutoCalcBBF = _recordBuffer2.ReadStringRaw(muOffAutoCalcBBF, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffAutoCalcBBF, 1)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 3870.
    ''' </summary>
    Public Property sPrintCoRegNo() As String Implements DalleNex.IMTACENTRecord.sPrintCoRegNo
        Get
            sPrintCoRegNo = _recordBuffer2.ReadStringRaw(muOffPrintCoRegNo, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffPrintCoRegNo, 1)
        End Set
    End Property

    ''' <summary>
    ''' One byte, at 3871, through muOffDisplayCurrSymbol.
    ''' </summary>
    Public Property sDisplayCurrencySymbol() As String Implements DalleNex.IMTACENTRecord.sDisplayCurrencySymbol
        Get
            sDisplayCurrencySymbol = _recordBuffer2.ReadStringRaw(muOffDisplayCurrSymbol, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffDisplayCurrSymbol, 1)
        End Set
    End Property

    ''' <summary>
    ''' Two bytes wide, unlike the one-byte display symbol before it at 3871.
    ''' </summary>
    Public Property sDocumentCurrencySymbol() As String Implements DalleNex.IMTACENTRecord.sDocumentCurrencySymbol
        Get
            sDocumentCurrencySymbol = _recordBuffer2.ReadStringRaw(muOffDocumentCurrencySymbol, 2)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffDocumentCurrencySymbol, 2)
        End Set
    End Property
    ''' <summary>
    ''' One byte, at 3874.
    ''' </summary>
    Public Property sCanConsolidateCompany() As String Implements DalleNex.IMTACENTRecord.sCanConsolidateCompany
        Get
            sCanConsolidateCompany = _recordBuffer2.ReadStringRaw(muOffCanConsolidateCompany, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffCanConsolidateCompany, 1)
        End Set
    End Property

    ''' <summary>
    ''' Twelve bytes, 3875 to 3886.
    ''' </summary>
    Public Property sConsolidationPassword() As String Implements DalleNex.IMTACENTRecord.sConsolidationPassword
        Get
            sConsolidationPassword = _recordBuffer2.ReadStringRaw(muOffConsolidationPassword, 12)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffConsolidationPassword, 12)
        End Set
    End Property

    ''' <summary>
    ''' One byte, at 3887.
    ''' </summary>
    Public Property sIncludeOnlyOnCheques() As String Implements DalleNex.IMTACENTRecord.sIncludeOnlyOnCheques
        Get
            sIncludeOnlyOnCheques = _recordBuffer2.ReadStringRaw(muOffIncludeOnlyOnCheques, 1)
        End Get
        Set(ByVal Value As String)
            _recordBuffer2.WriteStringRaw(Value, muOffIncludeOnlyOnCheques, 1)
        End Set
    End Property

    ''' <summary>
    ''' A Short at 3888 and 3889.
    ''' </summary>
    Public Property iCompanyYearEstablished() As Short Implements DalleNex.IMTACENTRecord.iCompanyYearEstablished
        Get
            iCompanyYearEstablished = _recordBuffer2.ReadInt16(muOffCompanyYearEstablished)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, muOffCompanyYearEstablished)
        End Set
    End Property

    ''' <summary>
    ''' A Short at 3890 and 3891.
    ''' </summary>
    Public Property iCompanyStatus() As Short Implements DalleNex.IMTACENTRecord.iCompanyStatus
        Get
            iCompanyStatus = _recordBuffer2.ReadInt16(muOffCompanyStatus)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, muOffCompanyStatus)
        End Set
    End Property

    ''' <summary>
    ''' A Short at 3892 and 3893, the last field before the spare tail.
    ''' </summary>
    Public Property iCompanyType() As Short Implements DalleNex.IMTACENTRecord.iCompanyType
        Get
            iCompanyType = _recordBuffer2.ReadInt16(muOffCompanyType)
        End Get
        Set(ByVal Value As Short)
            _recordBuffer2.WriteInt16(Value, muOffCompanyType)
        End Set
    End Property

    ''' <summary>
    ''' Exposes the spare tail as a single 106-byte string, so every byte up to 4,000 is reachable
    ''' through the interface. The width must always equal mcACENTLen minus muOffUnusedSpace. 3894 +
    ''' 106 = 4000.
    ''' </summary>
    Public Property sUnusedSpace() As String Implements DalleNex.IMTACENTRecord.sUnusedSpace
        Get
            ' Reads the whole tail in one call, from 3894 up to the last byte of the buffer.
            sUnusedSpace = _recordBuffer2.ReadStringRaw(muOffUnusedSpace, 106)
        End Get
        Set(ByVal Value As String)
            ' A write here reaches bytes that a new field taken from the tail would also use, so
            ' trim the 106 before adding such a field.
            _recordBuffer2.WriteStringRaw(Value, muOffUnusedSpace, 106)
        End Set
    End Property

End Class
