' Holds one preset of batch calibration settings and the five lists of frame file paths (bias,
' dark, flat, shading, light), and stores it as an XML file through XmlSerializer. The Add methods
' grow a list one slot at a time. SaveToFile writes the whole object as UTF-8 without a byte order
' mark. LoadFromFile reads a file into a temporary instance, then copies each public field into
' this object, so references callers already hold stay valid. PresetDataFolder creates the
' per-user preset folder if needed and returns its path.
Imports System.IO
Imports System.Xml.Serialization
Imports System.Text

''' <summary>
''' XmlSerializer builds instances through the parameterless constructor, so the field initializers
''' below are the values a loaded preset keeps for any element missing from its file.
''' </summary>
Public Class BatchCalibrationPresetClass
    Public PresetName As String = ""

    Public OutputFolder As String = ""

    Public AutoGradient As Boolean = False
    Public AutoDebayer As Boolean = False
    Public BayerPatternIndex As String = "0"
    Public BayerColorOrMonochrome As String = "0"

    Public ShadingByDivide As Boolean = False

    Public Triming As Boolean = False
    Public MerginLeft As Integer = 0
    Public MerginRight As Integer = 0
    Public MerginTop As Integer = 0
    Public MerginBottom As Integer = 0

    Public Calc As Boolean = False
    Public CalcNumber As String = "0"
    Public CalcMethodIndex As Integer = 0

    Public CoolPixel As Boolean = False
    Public CoolPixelIteration As Integer = 3
    Public CoolPixelThreshold As Integer = 30

    Public HotPixel As Boolean = False
    Public HotPixelIteration As Integer = 3
    Public HotPixelThreshold As Integer = 30

    Public OutputFormat As Integer = 0
    Public ArrowOverwrite As Boolean = False

    Public FlatPowerStr As String = ""

    ''' <summary>
    ''' Stays Nothing until the first AddBiasFileName call or a load that finds the list; a Nothing
    ''' array is left out of the saved XML.
    ''' </summary>
    Public BiasFiles() As String
    Public BiasEnabled As Boolean = False

    Public ReduceHorizontalStripeNoise As Boolean = False

    Public DarkFiles() As String
    Public DarkEnabled As Boolean = False

    Public FlatFiles() As String
    Public FlatEnabled As Boolean = False

    Public ShadingFiles() As String
    Public ShadingEnabled As Boolean = False

    Public LightFiles() As String
    Public LightEnabled As Boolean = False

    ''' <summary>
    ''' Appends one name. Starting from Nothing, ReDim BiasFiles(0) makes one slot and the name goes
    ''' to index 0. With three names, ReDim Preserve BiasFiles(3) sets the upper bound to 3, which
    ''' gives length 4, and the name goes to index 3. Each call copies the existing elements into
    ''' the new array.
    ''' </summary>
    Public Sub AddBiasFileName(fn As String)
        If BiasFiles Is Nothing Then
            ReDim BiasFiles(0)
        Else
            ReDim Preserve BiasFiles(BiasFiles.Length)
        End If
        BiasFiles(BiasFiles.Length - 1) = fn
    End Sub

    ''' <summary>
    ''' Same growth rule as AddBiasFileName, applied to the dark list.
    ''' </summary>
    Public Sub AddDarkFileName(fn As String)
        If DarkFiles Is Nothing Then
            ReDim DarkFiles(0)
        Else
            ReDim Preserve DarkFiles(DarkFiles.Length)
        End If
        DarkFiles(DarkFiles.Length - 1) = fn
    End Sub

    ''' <summary>
    ''' Same growth rule as AddBiasFileName, applied to the flat list.
    ''' </summary>
    Public Sub AddFlatFileName(fn As String)
        If FlatFiles Is Nothing Then
            ReDim FlatFiles(0)
        Else
            ReDim Preserve FlatFiles(FlatFiles.Length)
        End If
        FlatFiles(FlatFiles.Length - 1) = fn
    End Sub

    ''' <summary>
    ''' Same growth rule as AddBiasFileName, applied to the shading list.
    ''' </summary>
    Public Sub AddShadingFileName(fn As String)
        If ShadingFiles Is Nothing Then
            ReDim ShadingFiles(0)
        Else
            ReDim Preserve ShadingFiles(ShadingFiles.Length)
        End If
        ShadingFiles(ShadingFiles.Length - 1) = fn
    End Sub

    ''' <summary>
    ''' Same growth rule as AddBiasFileName, applied to the light list.
    ''' </summary>
    Public Sub AddLightFileName(fn As String)
        If LightFiles Is Nothing Then
            ReDim LightFiles(0)
        Else
            ReDim Preserve LightFiles(LightFiles.Length)
        End If
        LightFiles(LightFiles.Length - 1) = fn
    End Sub

    'XMLファイルに保存する
    Public Sub SaveToFile(ByVal fn As String)
        'XmlSerializerオブジェクトを作成
        Dim serializer As New XmlSerializer(GetType(BatchCalibrationPresetClass))
        'ファイルを開く
        Using sw As New StreamWriter(fn, False, New UTF8Encoding(False))
            'シリアル化し、XMLファイルに保存する
            serializer.Serialize(sw, Me)
            '閉じる
        End Using
    End Sub

    ''' <summary>
    ''' XML形式のファイルから、読み込む
    ''' </summary>
    Public Sub LoadFromFile(ByVal fn As String)
        'XmlSerializerオブジェクトを作成
        Dim serializer As New XmlSerializer(GetType(BatchCalibrationPresetClass))
        ' Deserialization makes a new object, so the file is read into this local first and its
        ' values are then copied onto Me field by field. A file that cannot be read or parsed
        ' throws before any field of this object changes.
        Dim instanceDeserialized As BatchCalibrationPresetClass

        'ファイルを開く
        Using sr As New StreamReader(fn, New UTF8Encoding(False))
            'XMLファイルから読み込み、逆シリアル化する
            instanceDeserialized = CType(serializer.Deserialize(sr), BatchCalibrationPresetClass)
            '閉じる
        End Using

        'オブジェクトのインスタンスを複数保持しないため、
        'データをコピーする

        PresetName = instanceDeserialized.PresetName

        ' A list absent from the file clears the current list to Nothing.
        ' An empty list in the file gives ReDim an upper bound of -1, which makes a zero-length
        ' array.
        If instanceDeserialized.BiasFiles IsNot Nothing Then
            ' ReDim without Preserve throws away the current list, so after loading only the
            ' file's entries remain.
            ReDim BiasFiles(instanceDeserialized.BiasFiles.Length - 1)
            For i As Integer = 0 To instanceDeserialized.BiasFiles.Length - 1
                BiasFiles(i) = instanceDeserialized.BiasFiles(i)
            Next i
        Else
            BiasFiles = Nothing
        End If


        BiasEnabled = instanceDeserialized.BiasEnabled

        ' The dark, flat, shading and light lists follow the same rule as the bias list: absent
        ' means Nothing, and empty means a zero-length array.
        If instanceDeserialized.DarkFiles IsNot Nothing Then
            ReDim DarkFiles(instanceDeserialized.DarkFiles.Length - 1)
            For i As Integer = 0 To instanceDeserialized.DarkFiles.Length - 1
                DarkFiles(i) = instanceDeserialized.DarkFiles(i)
            Next i
        Else
            DarkFiles = Nothing
        End If
        DarkEnabled = instanceDeserialized.DarkEnabled

        If instanceDeserialized.FlatFiles IsNot Nothing Then
            ReDim FlatFiles(instanceDeserialized.FlatFiles.Length - 1)
            For i As Integer = 0 To instanceDeserialized.FlatFiles.Length - 1
                FlatFiles(i) = instanceDeserialized.FlatFiles(i)
            Next i
        Else
            FlatFiles = Nothing
        End If
        FlatEnabled = instanceDeserialized.FlatEnabled

        If instanceDeserialized.ShadingFiles IsNot Nothing Then
            ReDim ShadingFiles(instanceDeserialized.ShadingFiles.Length - 1)
            For i As Integer = 0 To instanceDeserialized.ShadingFiles.Length - 1
                ShadingFiles(i) = instanceDeserialized.ShadingFiles(i)
            Next i
        Else
            ShadingFiles = Nothing
        End If
        ShadingEnabled = instanceDeserialized.ShadingEnabled

        If instanceDeserialized.LightFiles IsNot Nothing Then
            ReDim LightFiles(instanceDeserialized.LightFiles.Length - 1)
            For i As Integer = 0 To instanceDeserialized.LightFiles.Length - 1
                LightFiles(i) = instanceDeserialized.LightFiles(i)
            Next i
        Else
            LightFiles = Nothing
        End If
        LightEnabled = instanceDeserialized.LightEnabled

        ' The scalar settings are copied one by one. A field added to the class must also be
        ' copied here, or loading keeps its previous value instead of the saved one.
        OutputFolder = instanceDeserialized.OutputFolder
        AutoGradient = instanceDeserialized.AutoGradient
        AutoDebayer = instanceDeserialized.AutoDebayer
        BayerPatternIndex = instanceDeserialized.BayerPatternIndex
        BayerColorOrMonochrome = instanceDeserialized.BayerColorOrMonochrome
        ShadingByDivide = instanceDeserialized.ShadingByDivide
        Triming = instanceDeserialized.Triming
        MerginLeft = instanceDeserialized.MerginLeft
        MerginRight = instanceDeserialized.MerginRight
        MerginTop = instanceDeserialized.MerginTop
        MerginBottom = instanceDeserialized.MerginBottom
        Calc = instanceDeserialized.Calc
        CalcNumber = instanceDeserialized.CalcNumber
        CalcMethodIndex = instanceDeserialized.CalcMethodIndex
        CoolPixel = instanceDeserialized.CoolPixel
        CoolPixelIteration = instanceDeserialized.CoolPixelIteration
        CoolPixelThreshold = instanceDeserialized.CoolPixelThreshold
        HotPixel = instanceDeserialized.HotPixel
        HotPixelIteration = instanceDeserialized.HotPixelIteration
        HotPixelThreshold = instanceDeserialized.HotPixelThreshold
        OutputFormat = instanceDeserialized.OutputFormat
        ArrowOverwrite = instanceDeserialized.ArrowOverwrite
        FlatPowerStr = instanceDeserialized.FlatPowerStr
        ReduceHorizontalStripeNoise = instanceDeserialized.ReduceHorizontalStripeNoise
    End Sub


    ''' <summary>
    ''' プリセットファイルフォルダを作成し、そのフォルダのパスを返す
    ''' </summary>
    Public Shared Function PresetDataFolder() As String
        ' LocalApplicationData is a per-user folder, so each Windows user has a separate set of
        ' presets.
        Dim pth As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) ' C:\Users\...\AppData\Local
        ' The ElseIf chain finds the highest missing level and creates it with every level below
        ' it. For example, if only the Preset folder is missing, the third branch runs and creates
        ' just that folder. If all three exist, nothing is created.
        If Not Directory.Exists(pth & "\CyveTor") Then
            Directory.CreateDirectory(pth & "\CyveTor")
            Directory.CreateDirectory(pth & "\CyveTor\FlatAidePro")
            Directory.CreateDirectory(pth & "\CyveTor\FlatAidePro\Preset")
        ElseIf Not Directory.Exists(pth & "\CyveTor\FlatAidePro") Then
            Directory.CreateDirectory(pth & "\CyveTor\FlatAidePro")
            Directory.CreateDirectory(pth & "\CyveTor\FlatAidePro\Preset")
        ElseIf Not Directory.Exists(pth & "\CyveTor\FlatAidePro\Preset") Then
            Directory.CreateDirectory(pth & "\CyveTor\FlatAidePro\Preset")
        End If
        ' The path is returned without a trailing separator, so callers must add one before
        ' appending a file name.
        Return pth & "\CyveTor\FlatAidePro\Preset"
    End Function

End Class
