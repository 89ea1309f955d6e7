''' <summary>
''' Groups named integer constants used across the program: file kinds, image-editing tools, column
''' positions of names-in-picture items, name parts, font sizes, print layouts, page styles, toolbar
''' button images, resize-handle directions and selectable or selected fact items. Members without
''' an initializer continue from the previous value, so the explicit values below decide the
''' numbers.
''' </summary>
Public Class Enums
    Public Enum FileTypes
        ''' <summary>
        ''' FileTypes and enumFileTypes both use 1 to 4 and 100, so Other leaves a gap after 4.
        ''' </summary>
        Still = 1
        MSMovie = 2
        QTMovie = 3
        PDF = 4
        Other = 100
    End Enum

    Public Enum ImageTools
        None
        Crop
        Resize
        Rotate
        Balance
    End Enum

    Public Enum NamesInPictureItems
        Name
        PersId
        Marked
        X
        Y
        Width
        Height
        Frame
    End Enum

    Public Enum NameParts
        Title
        GivenName
        SurnPrefix
        Surname
        Suffix
        Nickname
        Sex
    End Enum

    Public Enum FontSizes
        ''' <summary>
        ''' Counting starts at 1, so Small is 2 and XLarge is 5.
        ''' </summary>
        XSmall = 1
        Small
        Medium
        Large
        XLarge
    End Enum

    Public Enum PrintLayout
        Centered = 1
        Cropped
    End Enum

    Public Enum PageStyle
        OldBook
        Memories
        LightMetal
    End Enum

    Public Enum ToolBarButtonImages
        NewFile
        OpenFile
        FirstPic
        PreviousPic
        NextPic
        LastPic
        ListThumbsToggle
        AddPic
        ''' <summary>
        ''' After AddPic (7) the numbers jump: AddMultiple is 26, EditPic 8, DelPic 25, then
        ''' NewFile_dis through DelPic_dis take 10 to 19.
        ''' </summary>
        AddMultiple = 26
        EditPic = 8
        DelPic = 25
        NewFile_dis = 10
        OpenFile_dis
        FirstPic_dis
        PreviousPic_dis
        NextPic_dis
        LastPic_dis
        ListThumbsToggle_dis
        AddPic_dis
        EditPic_dis
        DelPic_dis
    End Enum

    Public Enum StretchDirections
        StretchNW
        StretchN
        StretchNE
        StretchE
        StretchSE
        StretchS
        StretchSW
        StretchW
        Move
    End Enum

    Public Enum SelectableItem
        Label
        Type
        Fact
        ItemsTable
    End Enum

    ''' <summary>
    ''' Label, Type, Fact and ItemsTable have the same names here as in SelectableItem but different
    ''' values (Type is 1 there and 6 here), so a value must not be cast from one enum to the other.
    ''' </summary>
    Public Enum SelectedItem
        Label
        ShowInChart
        BeforeItem
        BeforePlace
        AfterItem
        PrivateItem
        Type
        Fact
        ItemsTable
    End Enum

End Class

''' <summary>
''' Declared outside Enums, so this and the following enums are referred to without the Enums
''' prefix.
''' </summary>
Public Enum stateInfo
    Maximized
    Minimized
End Enum
Public Enum stateClick
    Normal
    Clicked
End Enum
''' <summary>
''' The file types that modGlobs.FileType gives; the values are those of Enums.FileTypes.
''' </summary>
Public Enum enumFileTypes
    Image = 1
    Sound = 2
    Movie = 3
    PDFone = 4
    Other = 100
End Enum
