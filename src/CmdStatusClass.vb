' Holds one Boolean enable flag per editing, pen, file and conversion command, and announces every
' write through a matching event so listeners can follow the flags. Each public property reads its
' own private field, and its setter first stores the new value and then raises the paired event
' with this instance as sender and the stored value as the second argument. The constructor fills
' the fields directly, so no event fires for the initial values. Callers must read the properties
' once after attaching handlers to pick up the starting state. The instance keeps no other state
' and does no locking.
Option Strict Off
Option Explicit On

''' <summary>
''' The second argument of every event here carries the new enabled state of one flag, not a
''' check-box state. The same instance is always passed as sender, so one handler can serve several
''' instances.
''' </summary>
Public Class CmdStatusClass
    ''' <summary>
    ''' Events are raised only from the property setters and never from the constructor. A handler
    ''' attached after New therefore sees nothing until some caller assigns the property.
    ''' </summary>
    Public Event HandScrollEnabledChanged(ByVal sender As Object, ByVal Checked As Boolean)
    Public Event MaskPenEnabledChanged(ByVal sender As Object, ByVal Checked As Boolean)
    Public Event UnMaskPenEnabledChanged(ByVal sender As Object, ByVal Checked As Boolean)
    Public Event RemoveStarPenEnabledChanged(ByVal sender As Object, ByVal Checked As Boolean)
    Public Event BlurPenEnabledChanged(ByVal sender As Object, ByVal Checked As Boolean)
    ''' <summary>
    ''' This event is declared among the pen events, while its property sits after the copy flags.
    ''' Only the property name links the two.
    ''' </summary>
    Public Event BlurRadiusEnabledChanged(ByVal sender As Object, ByVal Checked As Boolean)
    Public Event TrimingEnabledChanged(ByVal sender As Object, ByVal Checked As Boolean)
    Public Event PenStyleEnabledChanged(ByVal sender As Object, ByVal Checked As Boolean)
    Public Event PenSizeEnabledChanged(ByVal sender As Object, ByVal Checked As Boolean)
    ''' <summary>
    ''' GenerateShadingEnabled raises this event, but its value lives in the field
    ''' mGenerateFlatEnabled, whose name does not match the event.
    ''' </summary>
    Public Event GenerateShadingEnabledChanged(ByVal sender As Object, ByVal Checked As Boolean)
    Public Event StarDetectEnabledChanged(ByVal sender As Object, ByVal Checked As Boolean)
    Public Event RemoveStarEnabledChanged(ByVal sender As Object, ByVal Checked As Boolean)
    ''' <summary>
    ''' ShadingCorrectEnabled raises this event, and its value lives in the field
    ''' mFlatCorrectEnabled.
    ''' </summary>
    Public Event ShadingCorrectEnabledChanged(ByVal sender As Object, ByVal Checked As Boolean)
    Public Event LevelStretchEnabledChanged(ByVal sender As Object, ByVal Checked As Boolean)
    Public Event ToneCurveEnabledChanged(ByVal sender As Object, ByVal Checked As Boolean)
    Public Event FitToReferenceToneEnabledChanged(ByVal sender As Object, ByVal Checked As Boolean)
    Public Event ExternalEditEnabledChanged(ByVal sender As Object, ByVal Checked As Boolean)
    Public Event StarSharpEnabledChanged(ByVal sender As Object, ByVal Checked As Boolean)
    Public Event StarSoftEnabledChanged(ByVal sender As Object, ByVal Checked As Boolean)
    Public Event RemoveFringeEnabledChanged(ByVal sender As Object, ByVal Checked As Boolean)
    Public Event StarMaskEnabledChanged(ByVal sender As Object, ByVal Checked As Boolean)
    Public Event StarOnlyEnabledChanged(ByVal sender As Object, ByVal Checked As Boolean)
    Public Event RemoveGradientEnabledChanged(ByVal sender As Object, ByVal Checked As Boolean)
    Public Event CopyTo1EnabledChanged(ByVal sender As Object, ByVal Checked As Boolean)
    Public Event CopyTo2EnabledChanged(ByVal sender As Object, ByVal Checked As Boolean)
    Public Event CopyTo3EnabledChanged(ByVal sender As Object, ByVal Checked As Boolean)
    Public Event BlurAllEnabledChanged(ByVal sender As Object, ByVal Checked As Boolean)
    Public Event SaveEnabledChanged(ByVal sender As Object, ByVal Checked As Boolean)
    Public Event RGBSaveEnabledChanged(ByVal sender As Object, ByVal Checked As Boolean)
    Public Event LoadEnabledChanged(ByVal sender As Object, ByVal Checked As Boolean)
    Public Event GradientEnabledChanged(ByVal sender As Object, ByVal Checked As Boolean)
    Public Event CorrectGuideErrEnabledChanged(ByVal sender As Object, ByVal Checked As Boolean)
    Public Event QualityChartEnabledChanged(ByVal sender As Object, ByVal Checked As Boolean)
    Public Event AddCaptionEnabledChanged(ByVal sender As Object, ByVal Checked As Boolean)
    Public Event RotateEnabledChanged(ByVal sender As Object, ByVal Checked As Boolean)
    Public Event CreateSatImageEnabledChanged(ByVal sender As Object, ByVal Checked As Boolean)
    ''' <summary>
    ''' This is the only flag whose event can first report True after construction, because its
    ''' field starts as False.
    ''' </summary>
    Public Event RestoreSaturationEnabledChanged(ByVal sender As Object, ByVal Checked As Boolean)
    Public Event MakeEdgeImageEnabledChanged(ByVal sender As Object, ByVal Checked As Boolean)
    Public Event ChangeToMonoEnabledChanged(ByVal sender As Object, ByVal Checked As Boolean)
    Public Event ChangeToRGBEnabledChanged(ByVal sender As Object, ByVal Checked As Boolean)
    Public Event SAO_AOO_ConvertEnabledChanged(ByVal sender As Object, ByVal Checked As Boolean)
    Public Event SAO_ColorMappingEnabledChanged(ByVal sender As Object, ByVal Checked As Boolean)

    ''' <summary>
    ''' Backing fields, one per property, written only by the constructor and the matching setter.
    ''' Writing one of them directly from inside the class would skip its event.
    ''' </summary>
    Private mHandScrollEnabled As Boolean
    Private mMaskPenEnabled As Boolean
    Private mUnMaskPenEnabled As Boolean
    Private mRemoveStarPenEnabled As Boolean
    Private mBlurPenEnabled As Boolean
    Private mTrimingEnabled As Boolean
    Private mPenStyleEnabled As Boolean
    Private mPenSizeEnabled As Boolean
    Private mBlurRadiusEnabled As Boolean
    Private mRotateEnabled As Boolean
    ''' <summary>
    ''' Backs the GenerateShadingEnabled property, so a search for the property name alone will not
    ''' find this field.
    ''' </summary>
    Private mGenerateFlatEnabled As Boolean
    Private mStarDetectEnabled As Boolean
    Private mRemoveStarEnabled As Boolean
    ''' <summary>
    ''' Backs the ShadingCorrectEnabled property; the field name and the property name differ.
    ''' </summary>
    Private mFlatCorrectEnabled As Boolean
    Private mLevelStretchEnabled As Boolean
    Private mToneCurveEnabled As Boolean
    Private mFitToReferenceToneEnabled As Boolean
    Private mExternalEditEnabled As Boolean
    Private mStarSharpEnabled As Boolean
    Private mStarSoftEnabled As Boolean
    Private mRemoveFringeEnabled As Boolean
    Private mStarMaskEnabled As Boolean
    Private mStarOnlyEnabled As Boolean
    Private mRemoveGradientEnabled As Boolean
    Private mCopyTo1Enabled As Boolean
    Private mCopyTo2Enabled As Boolean
    Private mCopyTo3Enabled As Boolean
    Private mBlurAllEnabled As Boolean
    Private mSaveEnabled As Boolean
    Private mRGBSaveEnabled As Boolean
    Private mLoadEnabled As Boolean
    Private mGradientEnabled As Boolean
    Private mCorrectGuideErrEnabled As Boolean
    Private mQualityChartEnabled As Boolean
    Private mAddCaptionEnabled As Boolean
    Private mCreateSatImageEnabled As Boolean
    ''' <summary>
    ''' Starts as False in New, unlike every other field, which starts as True.
    ''' </summary>
    Private mRestoreSaturationEnabled As Boolean
    Private mMakeEdgeImageEnabled As Boolean
    Private mChangeToMonoEnabled As Boolean
    Private mChangeToRGBEnabled As Boolean
    Private mSAO_AOO_ConvertEnabled As Boolean
    Private mSAO_ColorMappingEnabled As Boolean

    ''' <summary>
    ''' Assigns the fields rather than the properties, so no handler runs during construction, and
    ''' none could yet, since nothing has attached. After New, every flag reads True except
    ''' RestoreSaturationEnabled, which reads False.
    ''' </summary>
    Public Sub New()
        mHandScrollEnabled = True
        mMaskPenEnabled = True
        mUnMaskPenEnabled = True
        mRemoveStarPenEnabled = True
        mBlurPenEnabled = True
        mTrimingEnabled = True
        mPenStyleEnabled = True
        mPenSizeEnabled = True
        mBlurRadiusEnabled = True
        mRotateEnabled = True
        mGenerateFlatEnabled = True
        mStarDetectEnabled = True
        mRemoveStarEnabled = True
        mFlatCorrectEnabled = True
        mLevelStretchEnabled = True
        mToneCurveEnabled = True
        mFitToReferenceToneEnabled = True
        mExternalEditEnabled = True
        mStarSharpEnabled = True
        mStarSoftEnabled = True
        mRemoveFringeEnabled = True
        mStarMaskEnabled = True
        mStarOnlyEnabled = True
        mRemoveGradientEnabled = True
        mCopyTo1Enabled = True
        mCopyTo2Enabled = True
        mCopyTo3Enabled = True
        mBlurAllEnabled = True
        mSaveEnabled = True
        mRGBSaveEnabled = True
        mLoadEnabled = True
        mGradientEnabled = True
        mCorrectGuideErrEnabled = True
        mQualityChartEnabled = True
        mAddCaptionEnabled = True
        mCreateSatImageEnabled = True
        ' The single exception to the all-True start. A listener that mirrors this flag must read
        ' it explicitly at attach time, or it will hold the wrong state until the first
        ' assignment.
        mRestoreSaturationEnabled = False
        mMakeEdgeImageEnabled = True
        mChangeToMonoEnabled = True
        mChangeToRGBEnabled = True
        mSAO_AOO_ConvertEnabled = True
        mSAO_ColorMappingEnabled = True
    End Sub

    ''' <summary>
    ''' Every property below follows the same pattern. Get returns the field by assigning to the
    ''' property name. Set stores the value and then raises the event, even when the value is
    ''' unchanged.
    ''' </summary>
    Public Property HandScrollEnabled() As Boolean
        Get
            HandScrollEnabled = mHandScrollEnabled
        End Get
        Set(ByVal Value As Boolean)
            ' The field is written before the event is raised, so a handler that reads the
            ' property back sees the new value. Swapping the two lines would show handlers the old
            ' value.
            mHandScrollEnabled = Value
            ' Raised on every assignment. Setting True twice notifies twice, so handlers must
            ' tolerate repeats. A handler that assigns this same property again re-enters the
            ' setter and raises the event once more.
            RaiseEvent HandScrollEnabledChanged(Me, Value)
        End Set
    End Property

    Public Property MaskPenEnabled() As Boolean
        Get
            MaskPenEnabled = mMaskPenEnabled
        End Get
        Set(ByVal Value As Boolean)
            ' Example: with the flag True, MaskPenEnabled = False stores False and then fires
            ' MaskPenEnabledChanged(Me, False). Assigning False again fires the same event a
            ' second time.
            mMaskPenEnabled = Value
            RaiseEvent MaskPenEnabledChanged(Me, Value)
        End Set
    End Property

    Public Property UnMaskPenEnabled() As Boolean
        Get
            UnMaskPenEnabled = mUnMaskPenEnabled
        End Get
        Set(ByVal Value As Boolean)
            mUnMaskPenEnabled = Value
            RaiseEvent UnMaskPenEnabledChanged(Me, Value)
        End Set
    End Property

    Public Property RemoveStarPenEnabled() As Boolean
        Get
            RemoveStarPenEnabled = mRemoveStarPenEnabled
        End Get
        Set(ByVal Value As Boolean)
            ' RemoveStarPenEnabled is a separate flag from RemoveStarEnabled below. Each has its
            ' own field and event, and setting one never touches the other.
            mRemoveStarPenEnabled = Value
            RaiseEvent RemoveStarPenEnabledChanged(Me, Value)
        End Set
    End Property

    Public Property BlurPenEnabled() As Boolean
        Get
            BlurPenEnabled = mBlurPenEnabled
        End Get
        Set(ByVal Value As Boolean)
            mBlurPenEnabled = Value
            RaiseEvent BlurPenEnabledChanged(Me, Value)
        End Set
    End Property

    Public Property TrimingEnabled() As Boolean
        Get
            TrimingEnabled = mTrimingEnabled
        End Get
        Set(ByVal Value As Boolean)
            mTrimingEnabled = Value
            RaiseEvent TrimingEnabledChanged(Me, Value)
        End Set
    End Property

    Public Property PenStyleEnabled() As Boolean
        Get
            PenStyleEnabled = mPenStyleEnabled
        End Get
        Set(ByVal Value As Boolean)
            mPenStyleEnabled = Value
            RaiseEvent PenStyleEnabledChanged(Me, Value)
        End Set
    End Property

    Public Property PenSizeEnabled() As Boolean
        Get
            PenSizeEnabled = mPenSizeEnabled
        End Get
        Set(ByVal Value As Boolean)
            mPenSizeEnabled = Value
            RaiseEvent PenSizeEnabledChanged(Me, Value)
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes mGenerateFlatEnabled. Renaming either side needs care, because the names do
    ''' not pair up the way the other properties do.
    ''' </summary>
    Public Property GenerateShadingEnabled() As Boolean
        Get
            GenerateShadingEnabled = mGenerateFlatEnabled
        End Get
        Set(ByVal Value As Boolean)
            mGenerateFlatEnabled = Value
            RaiseEvent GenerateShadingEnabledChanged(Me, Value)
        End Set
    End Property

    Public Property StarDetectEnabled() As Boolean
        Get
            StarDetectEnabled = mStarDetectEnabled
        End Get
        Set(ByVal Value As Boolean)
            mStarDetectEnabled = Value
            RaiseEvent StarDetectEnabledChanged(Me, Value)
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes mFlatCorrectEnabled. The Get and Set must keep pointing at the same field,
    ''' or the value read back would differ from the value just stored.
    ''' </summary>
    Public Property ShadingCorrectEnabled() As Boolean
        Get
            ShadingCorrectEnabled = mFlatCorrectEnabled
        End Get
        Set(ByVal Value As Boolean)
            mFlatCorrectEnabled = Value
            RaiseEvent ShadingCorrectEnabledChanged(Me, Value)
        End Set
    End Property

    Public Property LevelStretchEnabled() As Boolean
        Get
            LevelStretchEnabled = mLevelStretchEnabled
        End Get
        Set(ByVal Value As Boolean)
            mLevelStretchEnabled = Value
            RaiseEvent LevelStretchEnabledChanged(Me, Value)
        End Set
    End Property

    Public Property ToneCurveEnabled() As Boolean
        Get
            ToneCurveEnabled = mToneCurveEnabled
        End Get
        Set(ByVal Value As Boolean)
            mToneCurveEnabled = Value
            RaiseEvent ToneCurveEnabledChanged(Me, Value)
        End Set
    End Property

    Public Property FitToReferenceToneEnabled() As Boolean
        Get
            FitToReferenceToneEnabled = mFitToReferenceToneEnabled
        End Get
        Set(ByVal Value As Boolean)
            mFitToReferenceToneEnabled = Value
            RaiseEvent FitToReferenceToneEnabledChanged(Me, Value)
        End Set
    End Property

    Public Property ExternalEditEnabled() As Boolean
        Get
            ExternalEditEnabled = mExternalEditEnabled
        End Get
        Set(ByVal Value As Boolean)
            mExternalEditEnabled = Value
            RaiseEvent ExternalEditEnabledChanged(Me, Value)
        End Set
    End Property

    Public Property StarSharpEnabled() As Boolean
        Get
            StarSharpEnabled = mStarSharpEnabled
        End Get
        Set(ByVal Value As Boolean)
            mStarSharpEnabled = Value
            RaiseEvent StarSharpEnabledChanged(Me, Value)
        End Set
    End Property

    Public Property StarSoftEnabled() As Boolean
        Get
            StarSoftEnabled = mStarSoftEnabled
        End Get
        Set(ByVal Value As Boolean)
            mStarSoftEnabled = Value
            RaiseEvent StarSoftEnabledChanged(Me, Value)
        End Set
    End Property

    Public Property RemoveStarEnabled() As Boolean
        Get
            RemoveStarEnabled = mRemoveStarEnabled
        End Get
        Set(ByVal Value As Boolean)
            ' Stored value and event argument are the same Value. A handler can use either the
            ' argument or RemoveStarEnabled without a mismatch, unless another handler changes the
            ' property in between.
            mRemoveStarEnabled = Value
            RaiseEvent RemoveStarEnabledChanged(Me, Value)
        End Set
    End Property

    Public Property StarMaskEnabled() As Boolean
        Get
            StarMaskEnabled = mStarMaskEnabled
        End Get
        Set(ByVal Value As Boolean)
            mStarMaskEnabled = Value
            RaiseEvent StarMaskEnabledChanged(Me, Value)
        End Set
    End Property

    Public Property StarOnlyEnabled() As Boolean
        Get
            StarOnlyEnabled = mStarOnlyEnabled
        End Get
        Set(ByVal Value As Boolean)
            mStarOnlyEnabled = Value
            RaiseEvent StarOnlyEnabledChanged(Me, Value)
        End Set
    End Property

    Public Property RemoveFringeEnabled() As Boolean
        Get
            RemoveFringeEnabled = mRemoveFringeEnabled
        End Get
        Set(ByVal Value As Boolean)
            mRemoveFringeEnabled = Value
            RaiseEvent RemoveFringeEnabledChanged(Me, Value)
        End Set
    End Property


    Public Property RemoveGradientEnabled() As Boolean
        Get
            RemoveGradientEnabled = mRemoveGradientEnabled
        End Get
        Set(ByVal Value As Boolean)
            mRemoveGradientEnabled = Value
            RaiseEvent RemoveGradientEnabledChanged(Me, Value)
        End Set
    End Property


    ''' <summary>
    ''' The three CopyTo flags are independent. Disabling one leaves the others and their events
    ''' untouched.
    ''' </summary>
    Public Property CopyTo1Enabled() As Boolean
        Get
            CopyTo1Enabled = mCopyTo1Enabled
        End Get
        Set(ByVal Value As Boolean)
            mCopyTo1Enabled = Value
            RaiseEvent CopyTo1EnabledChanged(Me, Value)
        End Set
    End Property

    Public Property CopyTo2Enabled() As Boolean
        Get
            CopyTo2Enabled = mCopyTo2Enabled
        End Get
        Set(ByVal Value As Boolean)
            mCopyTo2Enabled = Value
            RaiseEvent CopyTo2EnabledChanged(Me, Value)
        End Set
    End Property

    Public Property CopyTo3Enabled() As Boolean
        Get
            CopyTo3Enabled = mCopyTo3Enabled
        End Get
        Set(ByVal Value As Boolean)
            mCopyTo3Enabled = Value
            RaiseEvent CopyTo3EnabledChanged(Me, Value)
        End Set
    End Property

    Public Property BlurRadiusEnabled() As Boolean
        Get
            BlurRadiusEnabled = mBlurRadiusEnabled
        End Get
        Set(ByVal Value As Boolean)
            ' Handlers of BlurRadiusEnabledChanged run synchronously on the caller's thread before
            ' this setter returns. A slow handler therefore delays whatever code assigned the
            ' flag.
            mBlurRadiusEnabled = Value
            RaiseEvent BlurRadiusEnabledChanged(Me, Value)
        End Set
    End Property

    Public Property BlurAllEnabled() As Boolean
        Get
            BlurAllEnabled = mBlurAllEnabled
        End Get
        Set(ByVal Value As Boolean)
            mBlurAllEnabled = Value
            RaiseEvent BlurAllEnabledChanged(Me, Value)
        End Set
    End Property

    Public Property RotateEnabled() As Boolean
        Get
            RotateEnabled = mRotateEnabled
        End Get
        Set(ByVal Value As Boolean)
            mRotateEnabled = Value
            RaiseEvent RotateEnabledChanged(Me, Value)
        End Set
    End Property

    ''' <summary>
    ''' SaveEnabled and RGBSaveEnabled are distinct flags with distinct events. Setting SaveEnabled
    ''' does not change RGBSaveEnabled.
    ''' </summary>
    Public Property SaveEnabled() As Boolean
        Get
            SaveEnabled = mSaveEnabled
        End Get
        Set(ByVal Value As Boolean)
            mSaveEnabled = Value
            RaiseEvent SaveEnabledChanged(Me, Value)
        End Set
    End Property


    Public Property RGBSaveEnabled() As Boolean
        Get
            RGBSaveEnabled = mRGBSaveEnabled
        End Get
        Set(ByVal Value As Boolean)
            mRGBSaveEnabled = Value
            RaiseEvent RGBSaveEnabledChanged(Me, Value)
        End Set
    End Property


    Public Property LoadEnabled() As Boolean
        Get
            LoadEnabled = mLoadEnabled
        End Get
        Set(ByVal Value As Boolean)
            ' If no handler is attached, RaiseEvent does nothing and the assignment only updates
            ' the field.
            mLoadEnabled = Value
            RaiseEvent LoadEnabledChanged(Me, Value)
        End Set
    End Property


    Public Property GradientEnabled() As Boolean
        Get
            GradientEnabled = mGradientEnabled
        End Get
        Set(ByVal Value As Boolean)
            ' GradientEnabled is separate from RemoveGradientEnabled. Each keeps its own field, so
            ' a caller that wants both changed must assign both.
            mGradientEnabled = Value
            RaiseEvent GradientEnabledChanged(Me, Value)
        End Set
    End Property

    Public Property CorrectGuideErrEnabled() As Boolean
        Get
            CorrectGuideErrEnabled = mCorrectGuideErrEnabled
        End Get
        Set(ByVal Value As Boolean)
            mCorrectGuideErrEnabled = Value
            RaiseEvent CorrectGuideErrEnabledChanged(Me, Value)
        End Set
    End Property

    Public Property QualityChartEnabled() As Boolean
        Get
            QualityChartEnabled = mQualityChartEnabled
        End Get
        Set(ByVal Value As Boolean)
            mQualityChartEnabled = Value
            RaiseEvent QualityChartEnabledChanged(Me, Value)
        End Set
    End Property

    Public Property AddCaptionEnabled() As Boolean
        Get
            AddCaptionEnabled = mAddCaptionEnabled
        End Get
        Set(ByVal Value As Boolean)
            mAddCaptionEnabled = Value
            RaiseEvent AddCaptionEnabledChanged(Me, Value)
        End Set
    End Property

    Public Property CreateSatImageEnabled() As Boolean
        Get
            CreateSatImageEnabled = mCreateSatImageEnabled
        End Get
        Set(ByVal Value As Boolean)
            mCreateSatImageEnabled = Value
            RaiseEvent CreateSatImageEnabledChanged(Me, Value)
        End Set
    End Property

    ''' <summary>
    ''' The setter treats False and True alike and raises the event either way. Because the field
    ''' starts False, assigning False here right after construction still notifies listeners of a
    ''' state they would already read as False.
    ''' </summary>
    Public Property RestoreSaturationEnabled() As Boolean
        Get
            RestoreSaturationEnabled = mRestoreSaturationEnabled
        End Get
        Set(ByVal Value As Boolean)
            ' Storing before raising keeps the Get consistent with the event argument for the rest
            ' of the handler chain.
            mRestoreSaturationEnabled = Value
            RaiseEvent RestoreSaturationEnabledChanged(Me, Value)
        End Set
    End Property

    Public Property MakeEdgeImageEnabled() As Boolean
        Get
            MakeEdgeImageEnabled = mMakeEdgeImageEnabled
        End Get
        Set(ByVal Value As Boolean)
            mMakeEdgeImageEnabled = Value
            RaiseEvent MakeEdgeImageEnabledChanged(Me, Value)
        End Set
    End Property

    Public Property ChangeToMonoEnabled() As Boolean
        Get
            ChangeToMonoEnabled = mChangeToMonoEnabled
        End Get
        Set(ByVal Value As Boolean)
            ' ChangeToMonoEnabled and ChangeToRGBEnabled are set independently. No code here keeps
            ' them exclusive, so both can be True at once, as they are after New.
            mChangeToMonoEnabled = Value
            RaiseEvent ChangeToMonoEnabledChanged(Me, Value)
        End Set
    End Property

    Public Property ChangeToRGBEnabled() As Boolean
        Get
            ChangeToRGBEnabled = mChangeToRGBEnabled
        End Get
        Set(ByVal Value As Boolean)
            mChangeToRGBEnabled = Value
            RaiseEvent ChangeToRGBEnabledChanged(Me, Value)
        End Set
    End Property


    Public Property SAO_AOO_ConvertEnabled() As Boolean
        Get
            SAO_AOO_ConvertEnabled = mSAO_AOO_ConvertEnabled
        End Get
        Set(ByVal Value As Boolean)
            ' Same store-then-raise order as the other setters. The event argument equals the
            ' value the property now returns.
            mSAO_AOO_ConvertEnabled = Value
            RaiseEvent SAO_AOO_ConvertEnabledChanged(Me, Value)
        End Set
    End Property

    Public Property SAO_ColorMappingEnabled() As Boolean
        Get
            SAO_ColorMappingEnabled = mSAO_ColorMappingEnabled
        End Get
        Set(ByVal Value As Boolean)
            ' Last flag in the class. Adding a new flag means declaring its event, its field and
            ' its initial value in New, plus a property whose setter stores first and raises
            ' second.
            mSAO_ColorMappingEnabled = Value
            RaiseEvent SAO_ColorMappingEnabledChanged(Me, Value)
        End Set
    End Property

End Class
