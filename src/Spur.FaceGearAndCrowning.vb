' Builds the CAD sketch entities for spur gear teeth that are crowned across the face width, and
' for the tooth spaces of face gears; it also declares the enums the gear model uses.
' LoftSketchesCrowned is called once per sketch index. It turns the index into a plane offset
' across the face width and a tooth drop for the crowning type, then has Formulas.CreateToothArray
' produce the profile points. It twists those points for helical gears and closes the profile with
' an arc about the origin. colToothEntitiesCrown builds the same spline and arc for a given drop,
' with no index and no helical twist. colFaceGearSketchEntities combines dblFacePressureAngle,
' dblFaceSpaceWidth and PointToDiameter into a four-line closed outline.
Partial Public Class Spur
	Inherits Materials

	'Covers Spur Gears and Racks!

#Region "enums"
	Public Enum GearType
		Driver
		Follower
		Idler
		Fixed
		Revolving_Driver
		Revolving_Follower
		Sun_Driver
		Sun_Fixed
		Sun_Follower
		Planet_Fixed
		Planet_Revolving_Follower
		Planet_Follower
		Ring_Gear_Driver
		Ring_Gear_Fixed
		Ring_Gear_Follower
		Cycloid
		Planet_Carrier_Driver
		Planet_Carrier_Follower
		External
		Internal
		Rack
		Face
		not_defined
	End Enum
	Public Enum Crowning
		None
		Full_Radial
		Half_Radial
		Half_Tapered
	End Enum

	Enum ManufacturingMethod
		Hobbing
		Full_Fillet_Radius
	End Enum
	Enum TeethToPattern
		All
		First_10
		None
	End Enum
	Enum Pitches
		Diametral
		Modules
		NonStandard
	End Enum

	''' <summary>
	''' Each member has an explicit integer, so reordering the members does not change the values
	''' stored or compared.
	''' </summary>
	Enum Standards
		Coarse_Pitch_Involute_20deg = 0
		Custom_Coefficients = 1
		Free_Form = 2
		Stub_Involute_20deg = 3
		Coarse_Pitch_Involute_25deg = 4
		Fine_Pitch_Involute_14deg = 5
		Fine_Pitch_Involute_20deg = 6
		Fine_Pitch_Involute_25deg = 7
		DIN_867 = 8
		PGT1_Tooth_Form = 9
		PGT2_Tooth_Form = 10
		PGT3_Tooth_Form = 11
		PGT4_Tooth_Form = 12
		BS_436 = 13
		British_Standard_Class_A1 = 14
		British_Standard_Class_A2_B_and_C = 15
		JIS_B_1701_1973 = 16
		ISO_1328_1995 = 17
		Fellows_Stub = 18
		Cycloidal = 19
		Company_Standard_1 = 20
		Company_Standard_2 = 21
		Company_Standard_3 = 22
	End Enum

	Enum ToothThicknessCode
		A = 1
		B = 2
		C = 3
		D = 4
	End Enum
	Enum ISO1328
		Q_0
		Q_1
		Q_2
		Q_3
		Q_4
		Q_5
		Q_6
		Q_7
		Q_8
		Q_9
		Q_10
		Q_11
		Q_12
	End Enum
	''' <summary>
	''' The values fall into three series by hundreds (3–13, 102–111, 203–213), so the hundreds
	''' digit tells the series apart and the remainder is the grade.
	''' </summary>
	Enum AGMA
		none = 0
		AGMA_Q3 = 3
		AGMA_Q4 = 4
		AGMA_Q5 = 5
		AGMA_Q6 = 6
		AGMA_Q7 = 7
		AGMA_Q8 = 8
		AGMA_Q9 = 9
		AGMA_Q10 = 10
		AGMA_Q11 = 11
		AGMA_Q12 = 12
		AGMA_Q13 = 13
		AGMA_2015_A2 = 102
		AGMA_2015_A3 = 103
		AGMA_2015_A4 = 104
		AGMA_2015_A5 = 105
		AGMA_2015_A6 = 106
		AGMA_2015_A7 = 107
		AGMA_2015_A8 = 108
		AGMA_2015_A9 = 109
		AGMA_2015_A10 = 110
		AGMA_2015_A11 = 111
		AGMA_3 = 203
		AGMA_4 = 204
		AGMA_5 = 205
		AGMA_6 = 206
		AGMA_7 = 207
		AGMA_8 = 208
		AGMA_9 = 209
		AGMA_10 = 210
		AGMA_11 = 211
		AGMA_12 = 212
		AGMA_13 = 213
	End Enum
	Enum DIN
		none = 0
		DIN_1 = 1
		DIN_2 = 2
		DIN_3 = 3
		DIN_4 = 4
		DIN_5 = 5
		DIN_6 = 6
		DIN_7 = 7
		DIN_8 = 8
		DIN_9 = 9
		DIN_10 = 10
		DIN_11 = 11
		DIN_12 = 12
	End Enum
	Enum DINAllowanceSeries
		none = 0
		a = 1
		ab = 2
		b = 3
		bc = 4
		c = 5
		cd = 6
		d = 7
		e = 8
		f = 9
		g = 10
		h = 11
	End Enum

#End Region


	Public Enum ExternalInternalRack
		External
		Internal
		Rack
		Face
		None
	End Enum

	''' <summary>
	''' Fills objSketch with one loft section. myPlaneOffset is written back to the caller as the
	''' section's position across the face width. A crowning type with no Case below, such as None,
	''' leaves myPlaneOffset unchanged and uses a drop of zero.
	''' </summary>
	Public Sub LoftSketchesCrowned(ByVal intIndex As Int16, ByRef myPlaneOffset As Double, ByRef objSketch As SketchCI)

		Dim colEntities As Collection = New Collection
		Dim objSpline As SplineCI = New SplineCI

		Dim dblArcCrowningAngle As Double
		Dim dblArcAngleStep As Double
		Dim dblHalfFaceWidth As Double
		Dim dblToothDrop As Double
		Dim intSketchRef As Double

		dblHalfFaceWidth = dblFaceWidth / 2

		Select Case Crowning_Type

			Case Spur.Crowning.Full_Radial

				' The arc angle is twice atan(drop / half width), and the step spreads it over
				' half the sketches. With 5 sketches the step is A/2: index 0 sits at angle A,
				' index 2 at 0 (centre, offset 0, drop 0) and index 4 at −A, mirroring index 0
				' with the same drop.
				dblArcCrowningAngle = Math.Atan(Me.dblCrowningDrop / dblHalfFaceWidth) * 2
				dblArcAngleStep = dblArcCrowningAngle / ((intNumOfSketches - 1) / 2)

				myPlaneOffset = Math.Sin(dblArcCrowningAngle - dblArcAngleStep * intIndex) * dblCrowningRadius
				dblToothDrop = dblCrowningRadius - (Math.Cos(dblArcCrowningAngle - dblArcAngleStep * intIndex) * dblCrowningRadius)


			Case Spur.Crowning.Half_Radial

				' Despite its prefix this is a Double, so the ratio index/(sketches−1) runs from 0
				' to 1 without truncation.
				intSketchRef = intIndex / (intNumOfSketches - 1)

				' The comparisons are strict, so ratios of exactly 0.25 and 0.75 take the flat
				' middle branch. With 9 sketches, indices 0–1 fall in the first quarter, 2–6 in
				' the middle and 7–8 in the last quarter.
				If intSketchRef < 0.250 Then

					dblArcCrowningAngle = Math.Atan(Me.dblCrowningDrop / (dblHalfFaceWidth / 2)) * 2

					dblArcAngleStep = dblArcCrowningAngle / ((intNumOfSketches - 1) / 4)
					' The arc covers only a quarter of the face width, and adding fw/4 makes it
					' meet the flat section. At ratio 0.25 the angle reaches 0, giving an offset
					' of fw/4 and a drop of 0, which equals the middle branch's value there.
					myPlaneOffset = Math.Sin(dblArcCrowningAngle - dblArcAngleStep * intIndex) * dblCrowningRadius + dblFaceWidth / 4
					dblToothDrop = dblCrowningRadius - (Math.Cos(dblArcCrowningAngle - dblArcAngleStep * intIndex) * dblCrowningRadius)

				ElseIf intSketchRef > 0.75 Then

					dblArcCrowningAngle = Math.Atan(Me.dblCrowningDrop / (dblHalfFaceWidth / 2)) * 2

					dblArcAngleStep = dblArcCrowningAngle / ((intNumOfSketches - 1) / 4)
					Dim dblAdj As Double
					' Shifting the index back by half the sketches makes the angle 0 at ratio
					' 0.75, where the offset is −fw/4. At the last index the angle is −A,
					' mirroring the first section.
					dblAdj = intIndex - ((intNumOfSketches - 1) / 2)
					myPlaneOffset = Math.Sin(dblArcCrowningAngle - dblArcAngleStep * dblAdj) * dblCrowningRadius - dblFaceWidth / 4
					dblToothDrop = dblCrowningRadius - (Math.Cos(dblArcCrowningAngle - dblArcAngleStep * dblAdj) * dblCrowningRadius)

				Else

					myPlaneOffset = dblFaceWidth / 2 - (intSketchRef * dblFaceWidth)
					dblToothDrop = 0

				End If
			Case Spur.Crowning.Half_Tapered

				intSketchRef = intIndex / (intNumOfSketches - 1)
				' The offset runs linearly from +fw/2 at index 0 to −fw/2 at the last index. Only
				' the drop is shaped by the quarters below.
				myPlaneOffset = dblFaceWidth / 2 - (intSketchRef * dblFaceWidth)

				'Calculate Drop of teeth
				'first calculate tapers
				If intSketchRef < 0.25 Then
					' The drop tapers linearly from the full drop at ratio 0 to zero at 0.25. With
					' 9 sketches and a drop of 0.002, index 1 (ratio 0.125) gives 0.002 −
					' 0.125·0.002·4 = 0.001.
					dblToothDrop = Me.dblCrowningDrop - ((intSketchRef * Me.dblCrowningDrop) * 4)

				ElseIf intSketchRef > 0.75 Then
					Dim dblMultiple As Double
					' This counts sketches past the 0.75 point, so the drop rises from 0 there to
					' the full drop at the last index. With 9 sketches, index 8 gives 2/2 × drop.
					dblMultiple = intIndex - ((intNumOfSketches - 1) * 0.75)
					dblToothDrop = Me.dblCrowningDrop * (dblMultiple / ((intNumOfSketches - 1) * 0.25))

					dblToothDrop = dblToothDrop + 1 - 1

				Else
					dblToothDrop = 0
				End If

		End Select


		Dim myDB() As Double = Nothing

		frmGearTrax.blnCreatingModel = True

		' CreateToothArray fills myDB as interleaved x,y pairs. The loop below, which steps by 2,
		' and the arc's use of the first and last pairs both depend on that layout.
		Formulas.CreateToothArray(Me, myDB, m_blnPrecise, 0.0!, dblToothDrop, False, False, False)

		Dim intNumPoints As Int16 = myDB.Length

		If Me.isHelical = True Then
			Dim dblHelicalLeadChange As Double
			' The axial offset times tan(helix angle) gives the circumferential shift, and
			' dividing by the pitch circumference then multiplying by 360 turns it into degrees.
			' For offset 10, helix 15° and pitch diameter 50: 2.679 / 157.08 × 360 ≈ 6.14°.
			dblHelicalLeadChange = myPlaneOffset * Math.Tan(Me.dblHelicalAngle * (Math.PI / 180))
			dblHelicalLeadChange = dblHelicalLeadChange / (dblPitchDiameter * Math.PI) * 360
			' Right-hand helices twist the opposite way, so the rotation is negated. Each pair is
			' then rotated about the origin.
			If Me.Helix_Direction = GearTrax.HelixDirection.Right_Hand Then dblHelicalLeadChange = -dblHelicalLeadChange
			For j As Int16 = 0 To myDB.Length - 1 Step 2
				DrawRoutines.RotatePointDBL(myDB(j + 0), myDB(j + 1), 0, 0, dblHelicalLeadChange)
			Next
		End If

		objSpline.DB = myDB
		objSpline.Construction = False
		objSpline.Is2d = True

		colEntities.Add(objSpline)

		If Default1.objOptions.Constrain_Involute_Sketch = True Then
			objSpline.Restraint(0) = EntitiesCI.Restraints.Fixed
		Else
			objSpline.Restraint(0) = EntitiesCI.Restraints.None
		End If

		Dim objArc As ArcByCSECI = New ArcByCSECI

		' Collection is 1-based, so Count fetches the arc just added. The arc configured below is
		' therefore the one in the collection, not the instance created on the previous line.
		colEntities.Add(New ArcByCSECI)

		objArc = colEntities(colEntities.Count)

		' The arc closes the profile: it ends at the spline's first point and starts at its last,
		' centred on the gear axis.
		objArc.Xe = myDB(0)
		objArc.Ye = myDB(1)
		objArc.Xs = myDB(myDB.Length - 2)
		objArc.Ys = myDB(myDB.Length - 1)
		objArc.Xc = 0
		objArc.Yc = 0

		' Only External and Internal set a direction. Rack, Face and None keep the arc's default
		' direction.
		Select Case External_Internal_Rack
			Case GearTrax.Spur.ExternalInternalRack.External
				objArc.Direction = -1
			Case GearTrax.Spur.ExternalInternalRack.Internal
				objArc.Direction = 1
		End Select

		objArc.DimensionOrient(0) = EntitiesCI.DimensionOrient.Concentric
		objArc.DimensionPartner(0) = 0

		' The names are 1-based, so index 0 becomes "ToothSketch1".
		objSketch.SketchName = "ToothSketch" + (intIndex + 1).ToString
		objSketch.Entities = colEntities

	End Sub


	''' <summary>
	''' Returns the tooth spline for the given drop plus a closing arc. Unlike LoftSketchesCrowned,
	''' it applies no helical rotation and takes no plane offset.
	''' </summary>
	Public ReadOnly Property colToothEntitiesCrown(ByVal dblDrop As Double) As Collection
		Get

			Dim objLine As LineCI = New LineCI
			Dim objArc As ArcByCSECI = New ArcByCSECI
			Dim dblRadius As Double
			dblRadius = dblMajorDiameter / 2

			Dim dblUnit As Double = Inch

			Dim colEntities As Collection = New Collection
			Dim objSpline As SplineCI

			Dim myDB() As Double = Nothing

			Formulas.CreateToothArray(Me, myDB, m_blnPrecise, 0.0!, dblDrop, False, False, False)

			colEntities.Add(New SplineCI)

			objSpline = colEntities(colEntities.Count)

			objSpline.DB = myDB
			objSpline.Construction = False
			objSpline.Is2d = True

			If Default1.objOptions.Constrain_Involute_Sketch = True Then
				objSpline.Restraint(0) = EntitiesCI.Restraints.Fixed
			Else
				objSpline.Restraint(0) = EntitiesCI.Restraints.None
			End If


			colEntities.Add(New ArcByCSECI)

			objArc = colEntities(colEntities.Count)

			Dim db() As Double
			' The arc runs between the first point of myDB(False, False) and its mirror across the
			' X axis (y negated), centred on the origin.
			db = Me.myDB(False, False)

			objArc.Xs = db(0)
			objArc.Ys = -db(1)
			objArc.Xe = db(0)
			objArc.Ye = db(1)
			objArc.Xc = 0
			objArc.Yc = 0


			Select Case Me.External_Internal_Rack


				Case GearTrax.Spur.ExternalInternalRack.External
					objArc.Direction = -1


				Case GearTrax.Spur.ExternalInternalRack.Internal
					objArc.Direction = 1

			End Select

			objArc.DimensionOrient(0) = EntitiesCI.DimensionOrient.Concentric
			objArc.DimensionPartner(0) = 0

			Return colEntities

		End Get
	End Property

	''' <summary>
	''' Returns four lines forming a closed trapezoid for one tooth space at the radius pitch/2 +
	''' dblOffsetFromPD. The wide edge sits at y = −myAddendum and the narrow edge at y = dedendum,
	''' symmetric about x = 0.
	''' </summary>
	Public ReadOnly Property colFaceGearSketchEntities(ByVal dblOffsetFromPD As Double, ByVal myAddendum As Double, ByVal blnCreatingModelAI As Boolean) As Collection

		Get

			Dim Line1 As LineCI = New LineCI
			Dim Line2 As LineCI = New LineCI
			Dim Line3 As LineCI = New LineCI
			Dim Line4 As LineCI = New LineCI

			Dim myPts(1, 1) As Double

			Dim myFacePressureAngle As Double
			Dim myFaceSpaceWidth As Double
			Dim mySketches As Collection = New Collection

			' The pressure angle at the offset radius is converted to radians for Tan below. It is
			' converted back to degrees for dblFaceSpaceWidth, which expects degrees.
			myFacePressureAngle = Me.dblFacePressureAngle(dblOffsetFromPD) * (Math.PI / 180)

			myFaceSpaceWidth = Me.dblFaceSpaceWidth(dblOffsetFromPD, myFacePressureAngle / (Math.PI / 180), Me.intFaceGearMateTeeth)

			myPts(0, 1) = -myAddendum
			' Moving myAddendum outward along the flank widens the half width by addendum·tan(PA).
			' Moving the dedendum the other way narrows it. Each half width is then passed through
			' PointToDiameter at the offset radius.
			myPts(0, 0) = PointToDiameter(myFaceSpaceWidth / 2 + myAddendum * Math.Tan(myFacePressureAngle), Me.dblPitchDiameter / 2 + dblOffsetFromPD)

			myPts(1, 1) = dblDedendum
			myPts(1, 0) = PointToDiameter(myFaceSpaceWidth / 2 - dblDedendum * Math.Tan(myFacePressureAngle), Me.dblPitchDiameter / 2 + dblOffsetFromPD)

			mySketches.Add(New LineCI)

			Line1 = mySketches(mySketches.Count)

			' The lines run top edge, right flank, bottom edge, left flank, each starting where
			' the previous one ended, so the outline is closed.
			Line1.Xs = -myPts(0, 0)
			Line1.Ys = myPts(0, 1)
			Line1.Xe = myPts(0, 0)
			Line1.Ye = myPts(0, 1)

			mySketches.Add(New LineCI)

			Line2 = mySketches(mySketches.Count)

			Line2.Xs = myPts(0, 0)
			Line2.Ys = myPts(0, 1)
			Line2.Xe = myPts(1, 0)
			Line2.Ye = myPts(1, 1)


			mySketches.Add(New LineCI)

			Line3 = mySketches(mySketches.Count)

			Line3.Xs = myPts(1, 0)
			Line3.Ys = myPts(1, 1)
			Line3.Xe = -myPts(1, 0)
			Line3.Ye = myPts(1, 1)


			mySketches.Add(New LineCI)

			Line4 = mySketches(mySketches.Count)

			Line4.Xs = -myPts(1, 0)
			Line4.Ys = myPts(1, 1)
			Line4.Xe = -myPts(0, 0)
			Line4.Ye = myPts(0, 1)


			' Both branches return the same collection; only the first restraint of each line
			' differs.
			If Default1.objOptions.Constrain_Involute_Sketch = True Then
				Line1.Restraint(0) = EntitiesCI.Restraints.Fixed
				Line2.Restraint(0) = EntitiesCI.Restraints.Fixed
				Line3.Restraint(0) = EntitiesCI.Restraints.Fixed
				Line4.Restraint(0) = EntitiesCI.Restraints.Fixed
				Return mySketches

			Else
				Line1.Restraint(0) = EntitiesCI.Restraints.None
				Line2.Restraint(0) = EntitiesCI.Restraints.None
				Line3.Restraint(0) = EntitiesCI.Restraints.None
				Line4.Restraint(0) = EntitiesCI.Restraints.None

				Return mySketches
			End If


		End Get

	End Property

	Public ReadOnly Property dblFacePressureAngle(ByVal myFacePlaneOffset As Double) As Double
		Get
			Dim myBaseDiameter As Double
			myBaseDiameter = Me.dblBaseDiameter
			Dim myFaceDiameter As Double
			myFaceDiameter = Me.dblPitchDiameter / 2 + myFacePlaneOffset
			Dim myPressureAngle As Double
			' The bracketed factor is rb/rb, so the result is acos(rb / r) in degrees. For a base
			' diameter of 46.985 and r = 25, this gives 20°. When r is smaller than the base
			' radius, Math.Acos returns NaN.
			myPressureAngle = Math.Acos(myBaseDiameter / 2 / (myFaceDiameter * ((myBaseDiameter / 2) / (myBaseDiameter / 2)))) / (Math.PI / 180)

			Return myPressureAngle
		End Get
	End Property

	''' <summary>
	''' The wrap length divided by the radius gives an angle in radians, and the result is r·tan of
	''' that angle, scaled by 1.00005. For wrap 2 and radius 25, the angle is 0.08 rad and the
	''' result is about 2.004.
	''' </summary>
	Private Function PointToDiameter(ByVal Wrap As Double, ByVal myRadius As Double) As Double
		Dim myRevolutions As Double
		myRevolutions = Wrap / (myRadius * (2 * Math.PI))

		Dim myAngle As Double
		myAngle = myRevolutions * (2 * Math.PI)

		Dim myDiameter As Double

		myDiameter = myRadius * (Math.Tan(myAngle * 1.00005))

		Return myDiameter
	End Function

	Public ReadOnly Property dblFaceSpaceWidth(ByVal myFacePlaneOffset As Double, ByVal workingPA As Double, ByVal myMateNumberofTeeth As Int16) As Double
		Get

			Dim myPitchDiameter As Double
			Dim myInvOfMatePressureAngle As Double
			Dim myInvOfRackPressureAngle As Double

			' The pitch diameter comes from DefaultGTX.objSpurGear2's tooth count, not from
			' myMateNumberofTeeth.
			myPitchDiameter = DefaultGTX.objSpurGear2.intNumberOfTeeth / Me.dblDiametralPitch * Inch
			myInvOfRackPressureAngle = Formulas.INV(Me.dblPressureAngle * (Math.PI / 180))
			myInvOfMatePressureAngle = Formulas.INV(workingPA * (Math.PI / 180))

			Dim myThicknessToRemove As Double
			' Δ is the working pressure angle minus the nominal one. When the two are equal,
			' tan(0) makes this thickness zero.
			myThicknessToRemove = ((Math.Cos((workingPA - Me.dblPressureAngle) * (Math.PI / 180))) ^ 2) * Me.dblAddModCoefFaceGearMate * (1 / Me.dblDiametralPitch) * Math.Tan((workingPA - Me.dblPressureAngle) * (Math.PI / 180)) * Inch

			Dim myRadAngleToRemove As Double
			' A quarter of the circular pitch, less the removed thickness, is taken as a fraction
			' of the pitch circumference and then converted to radians.
			myRadAngleToRemove = ((Me.dblCirclePitch / 4 - myThicknessToRemove) / (myPitchDiameter * Math.PI)) * (2 * Math.PI)


			Dim myInvoluteAngle As Double
			myInvoluteAngle = myInvOfMatePressureAngle - myInvOfRackPressureAngle


			Dim myResultantAngle As Double
			myResultantAngle = myRadAngleToRemove - myInvoluteAngle


			Dim myPitchDiameterPlaneOffset As Double
			' This is the radius where the pressure angle equals workingPA, i.e. the base radius /
			' cos(workingPA). It equals the pitch radius when workingPA equals the nominal angle.
			myPitchDiameterPlaneOffset = myPitchDiameter * Math.Cos(Me.dblPressureAngle * (Math.PI / 180)) / 2 / Math.Cos(workingPA * (Math.PI / 180))

			Dim myAddOnTeeth As Double
			myAddOnTeeth = ((myPitchDiameterPlaneOffset - myPitchDiameter / 2) * (Math.Tan(workingPA * (Math.PI / 180))))

			Dim myAddOnRemoveArc As Double
			myAddOnRemoveArc = (Math.Tan(myResultantAngle) * myPitchDiameterPlaneOffset)

			Dim myTotalRemove As Double
			' The sum covers one side, so doubling gives the full width. With workingPA equal to
			' the nominal angle, the two correction terms vanish and the result is
			' 2·rp·tan(p/(4·rp)), which is about half the circular pitch.
			myTotalRemove = (myAddOnTeeth + myAddOnRemoveArc) * 2

			Return myTotalRemove

		End Get
	End Property

End Class
