' Saves this form's recent files, column assignments, display options, database paths, font
' choices and a color palette to the per-user Visual Basic settings store, under the application
' name CrossSectionMS. The values go into five sections: Files, Options, Paths, Fonts and Colors.
' Each value is read from form-level fields at the moment of the call and stored as a string by
' SaveSetting. Any write that fails ends the method without a message, so keys written before it
' stay saved and keys after it are not written.
Partial Public Class MDIForm1
    Inherits System.Windows.Forms.Form
#Region " Methods "

    ''' <summary>
    ''' Takes no arguments and returns nothing, because every value comes from fields shared with
    ''' the rest of the form. Call it only once those fields hold the values to keep.
    ''' </summary>
    Sub SaveSettings1()
        'Save the settings in the Registry

        On Error GoTo Proc_Err


        ' Only slots 1 to 4 of Filen are stored, as File1 to File4, so the key number matches the
        ' array index. An index 0, if the array has one, is not saved.
        SaveSetting("CrossSectionMS", "Files", "File1", Filen(1))
        SaveSetting("CrossSectionMS", "Files", "File2", Filen(2))
        SaveSetting("CrossSectionMS", "Files", "File3", Filen(3))
        SaveSetting("CrossSectionMS", "Files", "File4", Filen(4))
        SaveSetting("CrossSectionMS", "Options", "Precision", Prec1)
        SaveSetting("CrossSectionMS", "Options", "Size", GraphSize1)
        SaveSetting("CrossSectionMS", "Options", "DisplayLabels", DisplayLabels1)
        SaveSetting("CrossSectionMS", "Options", "SampleCol", SampleCol)
        SaveSetting("CrossSectionMS", "Options", "NameCol", NameCol)
        SaveSetting("CrossSectionMS", "Options", "DataCol", DataCol)
        SaveSetting("CrossSectionMS", "Options", "SymbolCol", SymbolCol)
        SaveSetting("CrossSectionMS", "Options", "ColorCol", ColorCol)
        SaveSetting("CrossSectionMS", "Options", "SymbolSize", SymbSize1)
        SaveSetting("CrossSectionMS", "Options", "XCol", XCol)
        SaveSetting("CrossSectionMS", "Options", "YCol", YCol)
        SaveSetting("CrossSectionMS", "Options", "TopCol", TopCol)
        SaveSetting("CrossSectionMS", "Options", "BottCol", BottCol)
        SaveSetting("CrossSectionMS", "Options", "ZCol", ZCol)
        SaveSetting("CrossSectionMS", "Options", "DatumCol", DatumCol)
        SaveSetting("CrossSectionMS", "Options", "BearingCol", BearCol)
        SaveSetting("CrossSectionMS", "Options", "InclinationCol", InclCol)
        SaveSetting("CrossSectionMS", "Options", "LengthCol", LengthCol)
        SaveSetting("CrossSectionMS", "Options", "DefaultColor", DefaultColor)
        SaveSetting("CrossSectionMS", "Options", "Headers", ColHead1)
        ' Some key names differ from the field names: Grid holds MRight, Tables holds DTables,
        ' BearingCol holds BearCol and InclinationCol holds InclCol. Code that reads these back
        ' must use the key strings, not the field names.
        SaveSetting("CrossSectionMS", "Options", "Grid", MRight)
        SaveSetting("CrossSectionMS", "Options", "Tables", DTables)
        ' The database locations go in their own Paths section. Key names that contain spaces,
        ' such as "Economic Minerals", are stored exactly as written.
        SaveSetting("CrossSectionMS", "Paths", "Minerals", dbasePathmin)
        SaveSetting("CrossSectionMS", "Paths", "Economic Minerals", dbasePathemin)
        SaveSetting("CrossSectionMS", "Paths", "Petrographic", dbasePathpet)
        SaveSetting("CrossSectionMS", "Paths", "Geochemical", dbasePathgchem)
        SaveSetting("CrossSectionMS", "Paths", "RFMinerals", dbasePathrfmin)
        SaveSetting("CrossSectionMS", "Options", "Symbol Solid", SymbolSolid)
        SaveSetting("CrossSectionMS", "Options", "Tickmarks", Tickmarks1)
        SaveSetting("CrossSectionMS", "Options", "FieldLines", Fieldlines1)

        ' Each text group (axis titles, axis labels, chart title) is stored as separate name,
        ' bold, size, italic and color keys, each with the suffix 1.
        SaveSetting("CrossSectionMS", "Fonts", "AxesTFont1", AxesTFont1)
        SaveSetting("CrossSectionMS", "Fonts", "AxesTFontBold1", AxesTFontBold1)
        SaveSetting("CrossSectionMS", "Fonts", "AxesTFontSize1", AxesTFontSize1)
        SaveSetting("CrossSectionMS", "Fonts", "AxesTFontItalic1", AxesTFontItalic1)
        SaveSetting("CrossSectionMS", "Fonts", "AxesTFontColor1", AxesTFontColor1)
        SaveSetting("CrossSectionMS", "Fonts", "AxesTFontSize1", AxesTFontSize1)

        SaveSetting("CrossSectionMS", "Fonts", "AxesFont1", AxesFont1)
        SaveSetting("CrossSectionMS", "Fonts", "AxesFontBold1", AxesFontBold1)
        SaveSetting("CrossSectionMS", "Fonts", "AxesFontSize1", AxesFontSize1)
        SaveSetting("CrossSectionMS", "Fonts", "AxesFontItalic1", AxesFontItalic1)
        SaveSetting("CrossSectionMS", "Fonts", "AxesFontColor1", AxesFontColor1)
        SaveSetting("CrossSectionMS", "Fonts", "AxesFontSize1", AxesFontSize1)


        SaveSetting("CrossSectionMS", "Fonts", "TitleFont1", TitleFont1)
        SaveSetting("CrossSectionMS", "Fonts", "TitleFontBold1", TitleFontBold1)
        SaveSetting("CrossSectionMS", "Fonts", "TitleFontSize1", TitleFontSize1)
        SaveSetting("CrossSectionMS", "Fonts", "TitleFontItalic1", TitleFontItalic1)
        SaveSetting("CrossSectionMS", "Fonts", "TitleFontColor1", TitleFontColor1)

        ' Palette entries 1 to 14 are written as Color1 to Color14. Only these fourteen indexes
        ' are saved.
        SaveSetting("CrossSectionMS", "Colors", "Color1", ColSet1(1))
        SaveSetting("CrossSectionMS", "Colors", "Color2", ColSet1(2))
        SaveSetting("CrossSectionMS", "Colors", "Color3", ColSet1(3))
        SaveSetting("CrossSectionMS", "Colors", "Color4", ColSet1(4))
        SaveSetting("CrossSectionMS", "Colors", "Color5", ColSet1(5))
        SaveSetting("CrossSectionMS", "Colors", "Color6", ColSet1(6))
        SaveSetting("CrossSectionMS", "Colors", "Color7", ColSet1(7))
        SaveSetting("CrossSectionMS", "Colors", "Color8", ColSet1(8))
        SaveSetting("CrossSectionMS", "Colors", "Color9", ColSet1(9))
        SaveSetting("CrossSectionMS", "Colors", "Color10", ColSet1(10))
        SaveSetting("CrossSectionMS", "Colors", "Color11", ColSet1(11))
        SaveSetting("CrossSectionMS", "Colors", "Color12", ColSet1(12))
        SaveSetting("CrossSectionMS", "Colors", "Color13", ColSet1(13))
        SaveSetting("CrossSectionMS", "Colors", "Color14", ColSet1(14))

        Exit Sub

' Every error raised by a SaveSetting call jumps here, and the method returns without reporting
' it.
Proc_Err:
        Exit Sub

    End Sub

#End Region

End Class
