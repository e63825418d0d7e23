''' <summary>
''' Creates one global instance from each of several libraries and keeps them in module fields;
''' every field stays Nothing until InitUpgradeSupport runs.
''' </summary>
Module UpgradeSupport
    Friend GUIGUIGlobal_definst As GUI.GUIGlobal
    Friend GBasicGBGlobal_definst As GBasic.GBGlobal
    Private GDataGDGlobal_definst As GData.GDGlobal
    Friend GD As GData.GGData
    Private GSDControlGlobal As GSDControl.GSDGlobal
    Friend GGSD As GSDControl.GGSDControl
    Friend GGPLApplication_definst As GPLApplication.GGPLApplication
    Public Sub InitUpgradeSupport()
        GUIGUIGlobal_definst = New GUI.GUIGlobal
        GBasicGBGlobal_definst = New GBasic.GBGlobal
        GDataGDGlobal_definst = New GData.GDGlobal
        ' GD is read from the GDGlobal instance created just above, so that construction must come
        ' first.
        GD = GDataGDGlobal_definst.GD
        GSDControlGlobal = New GSDControl.GSDGlobal
        ' Same order rule: GGSD comes from the GSDGlobal created on the previous line.
        GGSD = GSDControlGlobal.GGSDC
        GGPLApplication_definst = New GPLApplication.GGPLApplication
    End Sub
End Module
