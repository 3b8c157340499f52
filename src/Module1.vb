''' <summary>
''' The collections of owner-drawn controls that CreateControls fills, one per gear family screen
''' (colControls...) and one per expansion panel (col...Exp...), and the objects the option and
''' planetary controls are bound to. Form1 paints, hit-tests and resets the controls through them;
''' colExpandedCollection holds a copy of the open panel's collection.
''' </summary>
Partial Module Module1

    ''' <summary>
    ''' Because this object and objPlanetarySetup are single shared instances, values set on them
    ''' while one screen is open are still there when another screen reads them.
    ''' </summary>
    Public objFormControls As New FormControls
    Public objPlanetarySetup As New PlanetarySetup

    ''' <summary>
    ''' Every field here is a shared module member created with New when the module is first used,
    ''' so none of them is Nothing and each exists once for the whole run. Any form that adds to,
    ''' clears or reads one of them changes what every other caller sees.
    ''' </summary>
    Public colExpandedCollection As New Collection
    ''' <summary>
    ''' A Microsoft.VisualBasic.Collection stores items as Object with indexes starting at 1. Code
    ''' reading a control back out must cast it, and a loop from 0 would fail.
    ''' </summary>
    Public colBeltPulleysExpAnnotate As New Collection
    Public colBeltPulleysExpCAD As New Collection
    Public colBeltPulleysExpHub As New Collection
    Public colBevelExpAnnotate As New Collection
    Public colBevelExpCAD As New Collection
    Public colBevelExpCrowning As New Collection
    Public colBevelExpDIN As New Collection
    Public colBevelExpHub As New Collection
    Public colBevelExpHunting As New Collection
    Public colBevelExpInspect As New Collection
    ''' <summary>
    ''' Each screen collection starts empty, so a loop over it before it is filled simply does
    ''' nothing rather than throwing.
    ''' </summary>
    Public colControlsBeltPulleys As New Collection
    Public colControlsBevel As New Collection
    Public colControlsCycloidal As New Collection
    Public colControlsElliptical As New Collection
    Public colControlsForm As New Collection
    Public colControlsGearBelt As New Collection
    Public colControlsGraphicsScreen As New Collection
    Public colControlsGraphicsScreenTopless As New Collection
    Public colControlsOptions As New Collection
    Public colControlsSplines As New Collection
    Public colControlsSprocket As New Collection
    Public colControlsSpur As New Collection
    Public colControlsWormGears As New Collection
    Public colCycloidalExpAnnotate As New Collection
    Public colCycloidalExpCAD As New Collection
    Public colEllipticalExpAnnotate As New Collection
    Public colEllipticalExpCAD As New Collection
    Public colGearBeltExpAnnotate As New Collection
    Public colGearBeltExpCAD As New Collection
    Public colGearBeltExpHub As New Collection
    Public colSplinesExpAnnotate As New Collection
    Public colSplinesExpCAD As New Collection
    Public colSplinesExpChart As New Collection
    Public colSplinesExpDiameters As New Collection
    Public colSplinesExpGoNoGo As New Collection
    Public colSplinesExpInspect As New Collection
    Public colSplinesExpOptions As New Collection
    Public colSplinesExpToothTipRadius As New Collection
    Public colSplinesExpWidths As New Collection
    Public colSprocketExpAnnotate As New Collection
    Public colSprocketExpCAD As New Collection
    Public colSprocketExpHub As New Collection
    ''' <summary>
    ''' String keys in a Collection are compared without regard to case. Adding a second item whose
    ''' key differs only in case, or repeats exactly, raises an ArgumentException instead of
    ''' replacing the first.
    ''' </summary>
    Public colSpurExpAGMA As New Collection
    Public colSpurExpAnnotate As New Collection
    Public colSpurExpBacklash As New Collection
    Public colSpurExpBalance As New Collection
    Public colSpurExpCAD As New Collection
    Public colSpurExpCenterDist As New Collection
    Public colSpurExpContactRatio As New Collection
    Public colSpurExpCrowning As New Collection
    Public colSpurExpDIN As New Collection
    Public colSpurExpHub As New Collection
    Public colSpurExpHunting As New Collection
    Public colSpurExpISO1328 As New Collection
    Public colSpurExpInspect As New Collection
    Public colSpurExpOperating As New Collection
    Public colSpurExpOptions As New Collection
    Public colSpurExpPA As New Collection
    Public colSpurExpPlanet As New Collection
    Public colSpurExpProfileMod As New Collection
    Public colSpurExpSizingBending As New Collection
    Public colSpurExpSizingLoading As New Collection
    Public colSpurExpSizingPitting As New Collection
    Public colSpurExpSpaceWidth As New Collection
    Public colSpurExpTIF As New Collection
    Public colSpurExpTipRadius As New Collection
    Public colSpurExpToothThickness As New Collection
    Public colSpurExpTopping As New Collection
    ''' <summary>
    ''' Calling Clear on one of these shared collections empties it for every form at once. Any
    ''' later paint or hit-test sees no controls until the collection is filled again.
    ''' </summary>
    Public colWormGearsExpAnnotate As New Collection
    Public colWormGearsExpCAD As New Collection
    Public colWormGearsExpCrowning As New Collection
    Public colWormGearsExpHub As New Collection
    Public colWormGearsExpInspect As New Collection

End Module
