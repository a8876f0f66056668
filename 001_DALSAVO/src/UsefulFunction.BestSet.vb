' Chooses, from the semicolon-separated price file held in GlobalVariables.GsCSVtextFile, the set
' reference and price whose kitchen, worktop, appliance and accessory point totals lie closest to
' the totals of the selected scene objects. ObjectsBelongToGoodCatalog takes one scene object. It
' rejects references listed in the file. For an object of a matching heading and supplier, it
' copies running point and HT totals and the first-seen coefficients into globals.
' PriceCalculation then resets the saved best score, scans the file through GetTheBestSetFromFile
' and returns the saved reference and price. All state passes through GlobalVariables, so the
' per-object calls must come before PriceCalculation.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Module UsefulFunction
	
	'Set Ways of Calculation
	
	Function ObjectsBelongToGoodCatalog(ByVal iSessionId As Integer, ByVal iObjId As Integer) As Boolean
		
		' Besides its result, the function records the object's totals, heading, coefficients and
		' id in globals when its heading rank and catalog name match one of the three families,
		' and leaves those globals untouched when none matches.
		Dim sObjRef As String
		Dim sNameObj As String
		Dim sRefParts() As String
		Dim sRefTemp As String
		Dim sData As String
		
		sObjRef = GlobalVariables.GoScene.ObjectGetInfo(iSessionId, iObjId, OBJINFO_REF)
		' Split always yields at least one element, so index 0 exists even for an empty reference
		' string.
		sRefParts = Split(sObjRef, "_")
		' Only the part before the first underscore is compared, stripped of spaces, dashes, dots,
		' slashes, backslashes and plus signs; e.g. "AB-12.3/X_Y" becomes "AB123X".
		sRefParts(0) = Replace(sRefParts(0), " ", "")
		sRefParts(0) = Replace(sRefParts(0), "-", "")
		sRefParts(0) = Replace(sRefParts(0), ".", "")
		sRefParts(0) = Replace(sRefParts(0), "/", "")
		sRefParts(0) = Replace(sRefParts(0), "\", "")
		sRefParts(0) = Replace(sRefParts(0), "+", "")
		
		'Look to verify that it's not a bad reference
		
		If GlobalVariables.GsCSVtextFile.Length = 0 Then
			' The file is loaded on first use; the loop below reads GsCSVtextFile directly, so it
			' relies on OpenIdmFileCsv having filled it.
			OpenIdmFileCsv()
		End If
		
		For Each sData In GlobalVariables.GsCSVtextFile
			' GetStringFromListPosition returns an empty string for a line that is too short, so
			' such a line only matches an object whose cleaned prefix is empty.
			sRefTemp = GetStringFromListPosition(sData, CSV_COL_REF_UNCOMPENSABLE)
			
			' The object is rejected only when its cleaned reference prefix equals column 12 of
			' some CSV line. Every other object returns True, even when no heading branch below
			' matches.
			If sRefTemp = sRefParts(0) Then
				Return False
			End If
		Next 
		
		sNameObj = GlobalVariables.GoScene.ObjectGetInfo(iSessionId, iObjId, OBJINFO_CATALOGNAME)
		
		'Heading Rank for kitchen, appliance and accessorie
		sCatHeadingObj = GlobalVariables.GoScene.ObjectGetInfo(iSessionId, iObjId, OBJINFO_HEADINGRANK)
		
		'Set the the kitchen reference and price set of kitchen
		If (sCatHeadingObj = HEADINGRANK_KITCHEN_0 Or sCatHeadingObj = HEADINGRANK_KITCHEN_1 Or sCatHeadingObj = HEADINGRANK_KITCHEN_2 Or sCatHeadingObj = HEADINGRANK_KITCHEN_3) And sNameObj.ToUpper Like ("*" & sRefSupplierKitName & "*").ToUpper Then
			GlobalVariables.GsCatNameSet = sCatNameObj
			
			'Set File name of kitchen to variable
			GlobalVariables.GsCatFileName = GlobalVariables.GoScene.ObjectGetInfo(iSessionId, iObjId, OBJINFO_CATALOGFILENAME)
			
			' The running counters are copied after this call, so the kitchen and worktop Set
			' globals reflect whatever this call leaves in GdCountKitchenPoint, GdCountKitchenHT,
			' GdCountWorkTopPoint and GdCountWorkTopHT.
			ValueOfTotalKitchenPoints(iObjId)
			
			'Set kitchen point and ht price set
			GlobalVariables.GdKitchenPointSet = GlobalVariables.GdCountKitchenPoint
			GlobalVariables.GdKitchenHTSet = GlobalVariables.GdCountKitchenHT
			
			'Set worktop point and ht price set
			GlobalVariables.GdWorkTopPointSet = GlobalVariables.GdCountWorkTopPoint
			GlobalVariables.GdWorkTopHTSet = GlobalVariables.GdCountWorkTopHT
			
			'Set kitchen heading
			GlobalVariables.GsKitchenHeading = GlobalVariables.GoScene.ObjectGetInfo(iSessionId, iObjId, OBJINFO_HEADINGRANK)
			
			'Set Purchase Coefficient for kitchen
			If GlobalVariables.GbAKit = False Then
				' Purchase and sale coefficients come from the first matching kitchen object only;
				' while GbAKit and GbVKit stay True, later objects cannot overwrite them.
				GlobalVariables.GsCoefAKitchen = GlobalVariables.GoScene.ObjectGetInfo(iSessionId, iObjId, OBJINFO_PURCHASECOEFF)
				GlobalVariables.GbAKit = True
			End If
			
			'Set Sale Coefficient for kitchen
			If GlobalVariables.GbVKit = False Then
				GlobalVariables.GsCoefVKitchen = GlobalVariables.GoScene.ObjectGetInfo(iSessionId, iObjId, OBJINFO_DEFAULTSALESCOEFF)
				GlobalVariables.GbVKit = True
			End If
			
			'Set the ListOfObjId to the iObjId from selected object
			GlobalVariables.GListOfIdObj.Add(iObjId)
			
			'Set the the kitchen reference and price set of appliance
		ElseIf sCatHeadingObj = HEADINGRANK_APPLIANCE And sNameObj.ToUpper Like ("*" & sRefSupplierAppName & "*").ToUpper Then
			
			' The appliance and accessory branches follow the kitchen branch but store the heading
			' constant itself rather than the object's heading, and carry no worktop totals.
			ValueOfTotalAppliancePoints(iObjId)
			
			'Set appliance point and ht price set
			GlobalVariables.GdAppliancePointSet = GlobalVariables.GdCountAppliancePoint
			GlobalVariables.GdApplianceHTSet = GlobalVariables.GdCountApplianceHT
			
			GlobalVariables.GsApplianceHeading = HEADINGRANK_APPLIANCE
			
			'Set purchase Coefficient for appliance
			If GlobalVariables.GbAApp = False Then
				GlobalVariables.GsCoefAAppliance = GlobalVariables.GoScene.ObjectGetInfo(iSessionId, iObjId, OBJINFO_PURCHASECOEFF)
				GlobalVariables.GbAApp = True
			End If
			
			'Set Sale Coefficient for appliance
			If GlobalVariables.GbVApp = False Then
				GlobalVariables.GsCoefVAppliance = GlobalVariables.GoScene.ObjectGetInfo(iSessionId, iObjId, OBJINFO_DEFAULTSALESCOEFF)
				GlobalVariables.GbVApp = True
			End If
			
			'Set the ListOfObjId to the iObjId from selected object
			GlobalVariables.GListOfIdObj.Add(iObjId)
			
			' Only the appliance branch raises bAppliance; a matching accessory leaves it as it
			' was.
			bAppliance = True
			
			'Set the the kitchen reference and price set of accessorie
		ElseIf sCatHeadingObj = HEADINGRANK_ACCESSORIE And sNameObj.ToUpper Like ("*" & sRefSupplierAccName & "*").ToUpper Then
			
			ValueOfTotalAccessoriePoints(iObjId)
			
			'Set accessorie point and ht price set
			GlobalVariables.GdAccessoriePointSet = GlobalVariables.GdCountAccessoriePoint
			GlobalVariables.GdAccessorieHTSet = GlobalVariables.GdCountAccessorieHT
			
			GlobalVariables.GsAccessorieHeading = HEADINGRANK_ACCESSORIE
			
			'Set purchase Coefficient for accessorie
			If GlobalVariables.GbAAcc = False Then
				GlobalVariables.GsCoefAAccessorie = GlobalVariables.GoScene.ObjectGetInfo(iSessionId, iObjId, OBJINFO_PURCHASECOEFF)
				GlobalVariables.GbAAcc = True
			End If
			
			'Set Sale Coefficient for accessorie
			If GlobalVariables.GbVAcc = False Then
				GlobalVariables.GsCoefVAccessorie = GlobalVariables.GoScene.ObjectGetInfo(iSessionId, iObjId, OBJINFO_DEFAULTSALESCOEFF)
				GlobalVariables.GbVAcc = True
			End If
			
			'Set the ListOfObjId to the iObjId from selected object
			GlobalVariables.GListOfIdObj.Add(iObjId)
			
		End If
		
		ObjectsBelongToGoodCatalog = True
	End Function
	
	''' <summary>
	''' Returns True when the line's appliance point column fits the current appliance total: below
	''' 30 points it needs a non-zero column, at 30 or more a column equal to "0". E.g. a total of
	''' 25 with column "12" gives True, and a total of 40 with column "12" gives False. The test is
	''' on text, so only the exact string "0" counts as zero.
	''' </summary>
	Public Function EvalAppliancePointToCheckSet(ByVal sLineData As String) As Boolean
		
		Dim bResultFonc As Boolean
		
		bResultFonc = False '=> Elect by default
		
		'Verification to have the gas set
		If GlobalVariables.GdCountAppliancePoint < 30 Then
			If GetStringFromListPosition(sLineData, CSV_COL_APPLIANCE_POINT_SET) <> "0" Then
				bResultFonc = True
			End If
		Else
			
			'Verification to have the elect set
			If GetStringFromListPosition(sLineData, CSV_COL_APPLIANCE_POINT_SET) = "0" Then
				bResultFonc = True
			End If
		End If
		
		Return bResultFonc
		
	End Function
	
	'To set the best price and reference set
	
	Public Sub GetTheBestSetFromFile(ByVal sInputFile() As String, ByVal sModelGroup As String, ByVal sCodeGroup As String, ByVal iItemPos As Integer, ByVal iColSetRef As Integer, ByVal iColSetPrice As Integer, ByVal dPointKitchen As Double, ByVal iColTotPointKitchen As Integer, ByVal dPointAppliance As Double, ByVal iColTotPointAppliance As Integer, ByVal dPointAccessorie As Double, ByVal iColTotPointAccessorie As Integer, ByVal dPointWorkTop As Double, ByVal iColTotPointWorkTop As Integer)
		
		' Scans every line whose group column, with quotes removed, equals sModelGroup and whose
		' next column equals sCodeGroup. It scores each such line as the sum of absolute gaps
		' between its point columns and the target points, and keeps the lowest score in globals.
		' GdDiffSave persists across lines and calls, so the caller must reset it first, as
		' PriceCalculation does.
		Dim sData As String
		Dim sReference As String
		Dim sAmountWorkTop As String
		Dim sAmountKitchen As String
		Dim dDiffTemp As Double
		Dim dDiffKitTemp As Double
		Dim dDiffAppTemp As Double
		Dim dDiffAccTemp As Double
		Dim dDiffWorkTopTemp As Double
		Dim dDiffWorkTop As Double
		Dim sRefGroup As String
		Dim dMinPrice As Double
		Dim dCodeGroup As Double
		Dim dPriceKitSet As Double
		Dim dPriceAppSet As Double
		Dim dPriceAccSet As Double
		Dim dTotReelDiff As Double
		
		sData = ""
		dDiffKitTemp = 0
		dPriceKitSet = 0
		' Statics keep their value between calls; here they only record the last saved signed gaps
		' and feed the debug messages.
		Static dDiffKit As Double = 0
		
		dDiffWorkTopTemp = 0
		dDiffWorkTop = 0
		Static dDiffWorkTopWtp As Double = 0
		
		dDiffAppTemp = 0
		dPriceAppSet = 0
		Static dDiffApp As Double = 0
		
		dDiffAccTemp = 0
		dPriceAccSet = 0
		Static dDiffAcc As Double = 0
		
		dDiffTemp = 0
		' Local to each call, so the tie-break minimum restarts with every file scan. It holds the
		' set price of the line saved last during this call.
		dMinPrice = 100000
		dCodeGroup = 0
		dTotReelDiff = 0
		
		For Each sData In sInputFile
			' Only the group column has quotes stripped; the code column is compared as read.
			sRefGroup = Replace(GetStringFromListPosition(sData, iItemPos), ControlChars.Quote, "")
			sReference = GetStringFromListPosition(sData, iItemPos + 1)
			
			If sRefGroup = sModelGroup And sReference = sCodeGroup Then
				sAmountKitchen = GetStringFromListPosition(sData, iColTotPointKitchen)
				sAmountWorkTop = GetStringFromListPosition(sData, iColTotPointWorkTop)
				
				' Unchecked ignores the worktop: its gap is zero and its saved point total becomes
				' 0. Checked measures the kitchen against the kitchen target minus the worktop
				' target and adds a separate worktop gap. In the indeterminate state neither
				' branch runs, so these gaps keep the previous matching line's values, or zero on
				' the first.
				If GlobalVariables.GfForm.WTSet_CHB.CheckState = CheckState.Unchecked Then
					dDiffKitTemp = System.Math.Abs(Convert.ToDouble(sAmountKitchen.Replace(".", GsDecimalSeparator)) - dPointKitchen)
					dPriceKitSet = Convert.ToDouble(sAmountKitchen.Replace(".", GsDecimalSeparator)) - dPointKitchen
					
					sAmountWorkTop = "0"
					dDiffWorkTop = 0
					dDiffWorkTopTemp = 0
				ElseIf GlobalVariables.GfForm.WTSet_CHB.CheckState = CheckState.Checked Then
					' E.g. with a kitchen target of 80, a worktop target of 20, a line kitchen of
					' 58 and a line worktop of 23, the kitchen gap is |58 - 60| = 2 and the
					' worktop gap is 3.
					dDiffKitTemp = System.Math.Abs(Convert.ToDouble(sAmountKitchen.Replace(".", GsDecimalSeparator)) - System.Math.Abs(dPointKitchen - dPointWorkTop))
					dPriceKitSet = Convert.ToDouble(sAmountKitchen.Replace(".", GsDecimalSeparator)) - (dPointKitchen - dPointWorkTop)
					
					dDiffWorkTop = Convert.ToDouble(sAmountWorkTop.Replace(".", GsDecimalSeparator)) - dPointWorkTop
					dDiffWorkTopTemp = System.Math.Abs(Convert.ToDouble(sAmountWorkTop.Replace(".", GsDecimalSeparator)) - dPointWorkTop)
				End If
				
				Dim sAmountApp As String
				Dim sAmountAcc As String
				Dim sAmountHTKitchen As String
				Dim sAmountHTWorkTop As String
				Dim sAmountHTAppliance As String
				Dim sAmountHTAccessorie As String
				Dim sGroupCode As String
				
				sAmountApp = GetStringFromListPosition(sData, iColTotPointAppliance)
				sAmountAcc = GetStringFromListPosition(sData, iColTotPointAccessorie)
				
				sAmountHTKitchen = GetStringFromListPosition(sData, CSV_COL_KITCHEN_PRICE_SET)
				sAmountHTWorkTop = GetStringFromListPosition(sData, CSV_COL_WORKTOP_PRICE_SET)
				sAmountHTAppliance = GetStringFromListPosition(sData, CSV_COL_APPLIANCE_PRICE_SET)
				sAmountHTAccessorie = GetStringFromListPosition(sData, CSV_COL_ACCESSORIE_PRICE_SET)
				
				sGroupCode = GetStringFromListPosition(sData, CSV_COL_PRICE_SET)
				
				dPriceAppSet = Convert.ToDouble(sAmountApp.Replace(".", GsDecimalSeparator)) - dPointAppliance
				dPriceAccSet = Convert.ToDouble(sAmountAcc.Replace(".", GsDecimalSeparator)) - dPointAccessorie
				
				dDiffAppTemp = System.Math.Abs(Convert.ToDouble(sAmountApp.Replace(".", GsDecimalSeparator)) - dPointAppliance)
				dDiffAccTemp = System.Math.Abs(Convert.ToDouble(sAmountAcc.Replace(".", GsDecimalSeparator)) - dPointAccessorie)
				
				' The price-set column is converted without the dot replacement, so it must
				' already be in the current culture's format; it serves as the tie-break value.
				dCodeGroup = Convert.ToDouble(sGroupCode)
				
				' Signed gaps can cancel: a kitchen gap of -2 and an appliance gap of +2 give a
				' real total difference of 0, while the score is 4.
				dTotReelDiff = System.Math.Abs(dPriceKitSet + dPriceAppSet + dPriceAccSet + dDiffWorkTop)
				
				'Conditions to select the right set if no affordable set
				If System.Math.Round(dDiffKitTemp + dDiffAppTemp + dDiffAccTemp + dDiffWorkTopTemp, 2) < GlobalVariables.GdDiffSave Then
					
					' A strictly lower score replaces the saved set. Rounding to two decimals lets
					' sums that differ only by floating-point noise count as a tie below.
					GlobalVariables.GdAmountHTKitchenSet = Convert.ToDouble(sAmountHTKitchen.Replace(".", GsDecimalSeparator))
					GlobalVariables.GdAmountHTWorkTopSet = Convert.ToDouble(sAmountHTWorkTop.Replace(".", GsDecimalSeparator))
					GlobalVariables.GdAmountHTApplianceSet = Convert.ToDouble(sAmountHTAppliance.Replace(".", GsDecimalSeparator))
					GlobalVariables.GdAmountHTAccessorieSet = Convert.ToDouble(sAmountHTAccessorie.Replace(".", GsDecimalSeparator))
					
					GlobalVariables.GdAmountPointKitchenSet = Convert.ToDouble(sAmountKitchen.Replace(".", GsDecimalSeparator))
					GlobalVariables.GdAmountPointWorkTopSet = Convert.ToDouble(sAmountWorkTop.Replace(".", GsDecimalSeparator))
					
					GlobalVariables.GdAmountPointApplianceSet = Convert.ToDouble(sAmountApp.Replace(".", GsDecimalSeparator))
					GlobalVariables.GdAmountPointAccessorieSet = Convert.ToDouble(sAmountAcc.Replace(".", GsDecimalSeparator))
					
					GlobalVariables.GdDiffSave = System.Math.Round(dDiffKitTemp + dDiffAppTemp + dDiffAccTemp + dDiffWorkTopTemp, 2)
					GlobalVariables.GdDiffKitSave = dPriceKitSet
					GlobalVariables.GdDiffWtpSave = dDiffWorkTop
					GlobalVariables.GdDiffAppSave = dPriceAppSet
					GlobalVariables.GdDiffAccSave = dPriceAccSet
					
					dMinPrice = dCodeGroup
					
					dDiffKit = dPriceKitSet
					dDiffWorkTopWtp = dDiffWorkTop
					dDiffApp = dPriceAppSet
					dDiffAcc = dPriceAccSet
					
					GlobalVariables.GdTotReelSaveDiff = dTotReelDiff
					GlobalVariables.GsSetRef = GetStringFromListPosition(sData, iColSetRef)
					GlobalVariables.GsSetPrice = GetStringFromListPosition(sData, iColSetPrice)
					
					' Both the plain and First pairs receive the same values in this method.
					GlobalVariables.GsSetRefFirst = GetStringFromListPosition(sData, iColSetRef)
					GlobalVariables.GsSetPriceFirst = GetStringFromListPosition(sData, iColSetPrice)
					
					If GlobalVariables.GbDebugAllIncl Then DebugAllIncl(sData, sAmountKitchen, dPointKitchen, sAmountWorkTop, dPointWorkTop, sAmountApp, dPointAppliance, sAmountAcc, dPointAccessorie, dTotReelDiff, dDiffKitTemp, dPriceKitSet, dDiffKit, dDiffWorkTopTemp, dDiffWorkTop, dDiffWorkTopWtp, dDiffAppTemp, dPriceAppSet, dDiffApp, dDiffAccTemp, dPriceAccSet, dDiffAcc, dDiffTemp, sGroupCode, dMinPrice)
				ElseIf System.Math.Round(dDiffKitTemp + dDiffAppTemp + dDiffAccTemp + dDiffWorkTopTemp, 2) = GlobalVariables.GdDiffSave Then
					
					' On a tie, the line with the lower or equal price-set value wins, so among
					' equal prices the later line is kept. E.g. for two lines scoring 4.00, priced
					' 1200 then 1100, the second replaces the first; if the second were priced
					' 1300, the first would stay.
					If dCodeGroup <= dMinPrice Then
						dMinPrice = dCodeGroup
						
						GlobalVariables.GdAmountHTKitchenSet = Convert.ToDouble(sAmountHTKitchen.Replace(".", GsDecimalSeparator))
						GlobalVariables.GdAmountHTWorkTopSet = Convert.ToDouble(sAmountHTWorkTop.Replace(".", GsDecimalSeparator))
						GlobalVariables.GdAmountHTApplianceSet = Convert.ToDouble(sAmountHTAppliance.Replace(".", GsDecimalSeparator))
						GlobalVariables.GdAmountHTAccessorieSet = Convert.ToDouble(sAmountHTAccessorie.Replace(".", GsDecimalSeparator))
						
						GlobalVariables.GdAmountPointKitchenSet = Convert.ToDouble(sAmountKitchen.Replace(".", GsDecimalSeparator))
						GlobalVariables.GdAmountPointWorkTopSet = Convert.ToDouble(sAmountWorkTop.Replace(".", GsDecimalSeparator))
						GlobalVariables.GdAmountPointApplianceSet = Convert.ToDouble(sAmountApp.Replace(".", GsDecimalSeparator))
						GlobalVariables.GdAmountPointAccessorieSet = Convert.ToDouble(sAmountAcc.Replace(".", GsDecimalSeparator))
						
						GlobalVariables.GdDiffSave = System.Math.Round(dDiffKitTemp + dDiffAppTemp + dDiffAccTemp + dDiffWorkTopTemp, 2)
						GlobalVariables.GdDiffKitSave = dPriceKitSet
						GlobalVariables.GdDiffWtpSave = dDiffWorkTop
						GlobalVariables.GdDiffAppSave = dPriceAppSet
						GlobalVariables.GdDiffAccSave = dPriceAccSet
						dDiffKit = dPriceKitSet
						dDiffWorkTopWtp = dDiffWorkTop
						dDiffApp = dPriceAppSet
						dDiffAcc = dPriceAccSet
						GlobalVariables.GdTotReelSaveDiff = dTotReelDiff
						GlobalVariables.GsSetRef = GetStringFromListPosition(sData, iColSetRef)
						GlobalVariables.GsSetPrice = GetStringFromListPosition(sData, iColSetPrice)
						
						GlobalVariables.GsSetRefFirst = GetStringFromListPosition(sData, iColSetRef)
						GlobalVariables.GsSetPriceFirst = GetStringFromListPosition(sData, iColSetPrice)
						
						If GlobalVariables.GbDebugAllIncl Then DebugAllIncl(sData, sAmountKitchen, dPointKitchen, sAmountWorkTop, dPointWorkTop, sAmountApp, dPointAppliance, sAmountAcc, dPointAccessorie, dTotReelDiff, dDiffKitTemp, dPriceKitSet, dDiffKit, dDiffWorkTopTemp, dDiffWorkTop, dDiffWorkTopWtp, dDiffAppTemp, dPriceAppSet, dDiffApp, dDiffAccTemp, dPriceAccSet, dDiffAcc, dDiffTemp, sGroupCode, dMinPrice)
					End If
				End If
				
				
				' This runs for every matching line, saved or not, while DebugAllIncl runs only
				' for saved lines.
				If GlobalVariables.GbDebugAll Then DebugAll(sData, sAmountKitchen, dPointKitchen, sAmountWorkTop, dPointWorkTop, sAmountApp, dPointAppliance, sAmountAcc, dPointAccessorie, dTotReelDiff, dDiffKitTemp, dPriceKitSet, dDiffKit, dDiffWorkTopTemp, dDiffWorkTop, dDiffWorkTopWtp, dDiffAppTemp, dPriceAppSet, dDiffApp, dDiffAccTemp, dPriceAccSet, dDiffAcc, dDiffTemp, sGroupCode, dMinPrice)
				
			End If
		Next sData
		
	End Sub
	
	''' <summary>
	''' Shows the values one per line in a modal message box titled with the flag that enabled it,
	''' and blocks until the user closes it.
	''' </summary>
	Private Sub DebugAll(ByVal ParamArray aValues() As Object)
		MsgBox(String.Join(vbCrLf, aValues), MsgBoxStyle.OkOnly, "GbDebugAll")
	End Sub
	
	Private Sub DebugAllIncl(ByVal ParamArray aValues() As Object)
		MsgBox(String.Join(vbCrLf, aValues), MsgBoxStyle.OkOnly, "GbDebugAllIncl")
	End Sub
	
	''' <summary>
	''' Adds up the magnitudes of the negative gaps only, ignoring positive ones; e.g. (-3, 2, -1.5)
	''' gives 4.5, and inputs that are all non-negative give 0.
	''' </summary>
	Public Function GetValueIfNegatif(ByVal dDiffKit As Double, ByVal dDiffApp As Double, ByVal dDiffAcc As Double) As Double
		
		Dim dDiffKitTemp As Double
		Dim dDiffAppTemp As Double
		Dim dDiffAccTemp As Double
		
		dDiffKitTemp = 0
		dDiffAppTemp = 0
		dDiffAccTemp = 0
		
		If dDiffKit < 0 Then
			dDiffKitTemp = System.Math.Abs(dDiffKit)
		End If
		
		If dDiffApp < 0 Then
			dDiffAppTemp = System.Math.Abs(dDiffApp)
		End If
		
		If dDiffAcc < 0 Then
			dDiffAccTemp = System.Math.Abs(dDiffAcc)
		End If
		
		Return dDiffKitTemp + dDiffAppTemp + dDiffAccTemp
		
	End Function
	
	''' <summary>
	''' Returns the zero-based iPos-th field of a semicolon-separated line, or an empty string when
	''' the line is empty or iPos is negative or past the last field. E.g. "A;B;C" with 1 gives "B"
	''' and with 3 gives "". Quotes get no special handling, so a quoted field containing a
	''' semicolon is split.
	''' </summary>
	Public Function GetStringFromListPosition(ByVal sInputString As String, ByVal iPos As Integer) As String
		
		'Split line with ";" separator and get the position of reference
		Dim sTmpTabData() As String
		Dim sTmpData As String
		Dim iCount As Integer
		
		GetStringFromListPosition = ""
		
		If sInputString.Length > 0 Then
			iCount = 0
			sTmpTabData = sInputString.Split(";")
			For Each sTmpData In sTmpTabData
				If iCount = iPos Then
					GetStringFromListPosition = sTmpData
					
					Exit For
				End If
				iCount = iCount + 1
			Next 
		End If
		
	End Function
	
	' To get the best price and reference set
	
	Public Function PriceCalculation() As GlobalVariables.RetValSet
		
		' Resetting both saved differences to 100000 lets the first matching line with a smaller
		' score win; without it, the previous result's score would be the bar to beat.
		GlobalVariables.GdDiffSave = 100000.0#
		GlobalVariables.GdTotReelSaveDiff = 100000.0#
		
		' The targets are the PointSet totals that ObjectsBelongToGoodCatalog copies from the
		' running counters, and GsGP and GsCMP select the group and code.
		GetTheBestSetFromFile(GlobalVariables.GsCSVtextFile, GlobalVariables.GsGP, GlobalVariables.GsCMP, CSV_COL_GROUP_MODEL_SET, CSV_COL_REF_SET, CSV_COL_PRICE_SET, GlobalVariables.GdKitchenPointSet, CSV_COL_KITCHEN_POINT_SET, GlobalVariables.GdAppliancePointSet, CSV_COL_APPLIANCE_POINT_SET, GlobalVariables.GdAccessoriePointSet, CSV_COL_ACCESSORIE_POINT_SET, GlobalVariables.GdWorkTopPointSet, CSV_COL_WORKTOP_POINT_SET)
		
		' If no line matches, the scan leaves GsSetRef and GsSetPrice unchanged, so the returned
		' values are whatever they held before.
		Dim RetVal As GlobalVariables.RetValSet
		RetVal.sSetRef = GlobalVariables.GsSetRef
		RetVal.sSetPrice = GlobalVariables.GsSetPrice
		Return RetVal
	End Function
End Module
