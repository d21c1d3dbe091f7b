''' <summary>
''' Keeps a bounded work queue that passes bitmaps to MainForm.CaptureData, with at most
''' MaxConThread entries in the list at once. Push waits for a free position ID in 1..MaxConThread,
''' appends a Cache for it and calls StartProcessing. StartProcessing hands each UnHandled entry to
''' CaptureData. CaptureData reports back through CacheCaptured, which removes the entry, raises the
''' completion events and refills the queue, either through the owner (real-time mode) or from the
''' image-path queue via FetchImagesToCache. The position ID links the FieldList entry, its toolbar
''' label "cachelb_" plus PosID, and the record ID map.
''' </summary>
Public Class CacheController
    Private DirectReading As Boolean
    ''' <summary>
    ''' One queued bitmap and the position it occupies; setting Status also updates that position's
    ''' toolbar label.
    ''' </summary>
    Public Class Cache
        Public Enum CacheStatus As Short
            UnHandled = 0
            Capturing
            Captured
        End Enum
        Public PosID As Integer
        Private _Status As CacheStatus = CacheStatus.UnHandled
        Public Property Status() As CacheStatus
            Get
                Return _Status
            End Get
            Set(ByVal value As CacheStatus)
                _Status = value
                ' Reaching Captured switches the label icon and disposes ImageData, so the bitmap
                ' cannot be used afterwards; any other status shows the second icon. A label named
                ' "cachelb_" plus PosID must exist on ToolStrip_data_2, otherwise the Image
                ' assignment throws.
                If _Status = CacheStatus.Captured Then
                    CType(MainForm.ToolStrip_data_2.Items("cachelb_" & PosID), ToolStripLabel).Image = My.Resources.icon_1
                    Dispose()
                Else
                    CType(MainForm.ToolStrip_data_2.Items("cachelb_" & PosID), ToolStripLabel).Image = My.Resources.icon_2
                End If
            End Set
        End Property
        Public ImageData As Bitmap
        Sub New(ByVal _imagedata As Bitmap, ByVal _PosID As Integer)
            PosID = _PosID
            ImageData = _imagedata
        End Sub
        Sub Dispose()
            ImageData.Dispose()
        End Sub

    End Class

    ''' <summary>
    ''' Entries are kept in arrival order; their PosIDs are unique because GetFreePosID skips every
    ''' ID already in the list.
    ''' </summary>
    Public FieldList As New LinkedList(Of Cache)
#Region " Event definition "

    Public Event OnFreeSlotAvailable(ByVal slotId As Integer)
    Public Event OnItemCompleted(ByVal ItemId As Integer)
    Public Event OnTaskCompleted(ByVal par As Integer)

#End Region
#Region " Private declarations "
    Private ScannerHandler As IntPtr
    Private MaxConThread As Integer
    ''' <summary>
    ''' Counts CaptureData calls not yet reported back; StartProcessing increments it and
    ''' CacheCaptured decrements it.
    ''' </summary>
    Private ConcurrentWork As Integer = 0
    Private TaskCancelled As Boolean = False
    Public IsRealTime As Boolean = False
    Private _ScanEnded As Boolean
    Public IsProcessing As Boolean = False
    ''' <summary>
    ''' Maps a caller-supplied index to an image file path; FetchImagesToCache passes that index to
    ''' Push as the record ID.
    ''' </summary>
    Private BufferedImageQueue As New Dictionary(Of Integer, String)
    Private OnWaitingListFree As DataStripe.ActionDoneDelegate
    ''' <summary>
    ''' Keyed by PosID, with the record ID as the value; Push fills it and CacheCaptured consumes it
    ''' to raise OnItemCompleted.
    ''' </summary>
    Private RecordIdPosIDMap As Dictionary(Of Integer, Integer) = New Dictionary(Of Integer, Integer)

#End Region

#Region " Public methods "
    Sub New(ByVal _MaxNoOfCache As Integer, ByVal IsDirectReading As Boolean)
        MaxConThread = _MaxNoOfCache
        IsProcessing = False
        DirectReading = IsDirectReading
    End Sub

    Public Sub CancelTask()
        TaskCancelled = True
    End Sub

    Public Function Push(ByVal ImageData As Bitmap,
     Optional ByVal recordid As Integer = 0,
     Optional ByRef callback As DataStripe.ActionDoneDelegate = Nothing) As Boolean

        OnWaitingListFree = Nothing
        Dim PosID As Integer = 0
        ' Blocks the caller until a position frees up, pumping messages with DoEvents and sleeping
        ' 300 ms between tries; the loop only exits with PosID above 0.
        Do
            Application.DoEvents()
            PosID = GetFreePosID()
            If PosID <= 0 Then Threading.Thread.Sleep(300)
        Loop While PosID <= 0

        If PosID > 0 Then
            ' PosID is free at this point, so no other live entry holds this key; CacheCaptured
            ' removes it again.
            RecordIdPosIDMap.Add(PosID, recordid)
            SyncLock "fieldlistcount"
                FieldList.AddLast(New Cache(ImageData, PosID))
            End SyncLock
            StartProcessing()
            If callback IsNot Nothing Then callback(PosID)
            Return True
        End If

        OnWaitingListFree = callback
        Return False
    End Function

    Public ReadOnly Property IsCacheListEmpty() As Boolean
        Get
            SyncLock "fieldlistcount"
                Return FieldList.Count = 0
            End SyncLock
        End Get
    End Property

    Public ReadOnly Property IsCacheListFull() As Boolean
        Get
            ' Compares without taking the "fieldlistcount" lock.
            Return FieldList.Count = MaxConThread
        End Get
    End Property
#End Region

    Public Property IsScanningEnd() As Boolean
        Get
            Return _ScanEnded
        End Get
        Set(ByVal value As Boolean)
            _ScanEnded = value
        End Set
    End Property

    Public Sub AddToImagePathQueue(ByVal index As Integer, imagepath As String)
        SyncLock BufferedImageQueue
            BufferedImageQueue.Add(index, imagepath)
        End SyncLock
    End Sub

    ''' <summary>
    ''' Loads queued image files while the cache list has room, removes the loaded paths from the
    ''' queue, then pushes the bitmaps outside the lock. A Push that returns False stops the
    ''' remaining pushes.
    ''' </summary>
    Public Sub FetchImagesToCache()

        Dim isEmpty As Boolean
        SyncLock BufferedImageQueue
            isEmpty = BufferedImageQueue.Count = 0
        End SyncLock
        If isEmpty Then Return 'no images


        Dim fetchedkeys As New List(Of Integer)
        Dim dic As New Dictionary(Of Integer, Bitmap)

        SyncLock BufferedImageQueue

            For Each k As KeyValuePair(Of Integer, String) In BufferedImageQueue
                ' FieldList does not change inside this loop, because pushes happen only after the
                ' lock is released.
                If Not IsCacheListFull Then
                    Dim imagepath As String = k.Value
                    Dim ms As New IO.MemoryStream()
                    Dim by As Byte() = IO.File.ReadAllBytes(imagepath)
                    ms.Write(by, 0, by.Length)
                    ms.Seek(0, IO.SeekOrigin.Begin)
                    Dim b As Bitmap
                    ' Copying into a new Bitmap separates the pixel data from the MemoryStream, so
                    ' the stream can be closed right after.
                    Using src As New Bitmap(ms)
                        b = New Bitmap(src)
                    End Using
                    ms.Close()
                    dic.Add(k.Key, b)
                    fetchedkeys.Add(k.Key)
                End If
            Next

            For Each fk As Integer In fetchedkeys
                BufferedImageQueue.Remove(fk)
            Next
        End SyncLock

        For Each key As KeyValuePair(Of Integer, Bitmap) In dic
            If Not Push(key.Value, key.Key) Then Return
        Next
    End Sub

#Region " Private methods "

    ''' <summary>
    ''' Dispatches UnHandled entries in list order until ConcurrentWork reaches MaxConThread or no
    ''' UnHandled entry is left; does nothing once CancelTask has been called.
    ''' </summary>
    Public Sub StartProcessing()

        If TaskCancelled Then Exit Sub
        While ConcurrentWork < MaxConThread
            Dim cachefd = GetFirstFilledCache()
            If Not cachefd Is Nothing Then '返回第一个未处理的cache同时设置为正在处理
                IsProcessing = True
                cachefd.Status = Cache.CacheStatus.Capturing
                ' CacheCaptured is passed as the completion callback, and it calls StartProcessing
                ' again to fill the freed slot.
                MainForm.CaptureData(cachefd.ImageData, True, -1, cachefd.PosID, AddressOf CacheCaptured)
                ConcurrentWork += 1
            Else
                Exit Sub
            End If
        End While
    End Sub
    Public Sub CacheCaptured(ByVal PosID As Integer)
        If PosID < 1 Then Exit Sub
        ' PosID must belong to an entry still in FieldList; otherwise cachefd is Nothing and the
        ' Status assignment throws.
        Dim cachefd = GetFieldByPosID(PosID, FieldList)
        SyncLock "cachestatus"
            cachefd.Status = Cache.CacheStatus.Captured
        End SyncLock
        SyncLock "fieldlistcount"
            FieldList.Remove(cachefd)
        End SyncLock
        ConcurrentWork -= 1

        '回调事件
        If RecordIdPosIDMap.ContainsKey(PosID) Then
            Dim recID As Integer = RecordIdPosIDMap(PosID)
            RecordIdPosIDMap.Remove(PosID)

            RaiseEvent OnItemCompleted(recID)
        End If


        '还有空位 要继续
        If IsRealTime Then
            RaiseEvent OnFreeSlotAvailable(PosID)
        Else
            FetchImagesToCache()
        End If

        '有等待入列的图片，继续

        If Not OnWaitingListFree Is Nothing Then
            OnWaitingListFree(PosID)
        End If


        ' Completion is raised only when no entries remain and the owner has set IsScanningEnd;
        ' otherwise dispatching continues.
        If IsCacheListEmpty And IsScanningEnd Then
            RaiseEvent OnTaskCompleted(0)
        Else
            StartProcessing()
        End If

    End Sub

    'Gets the next available position of the array
    Private Function GetFreePosID() As Integer
        ' Returns the lowest position not in use, or 0 when the list is full. Example:
        ' MaxConThread 3 with entries at 1 and 3 leaves {2}, so it returns 2.
        SyncLock "GetFreePosID"
            Dim idlist As New LinkedList(Of Integer)
            If IsCacheListFull() Then
                Return 0
            End If

            For i As Integer = 1 To MaxConThread
                idlist.AddLast(i)
            Next

            '获取队列中所有可用的id
            Dim ni As LinkedListNode(Of Cache) = FieldList.First
            While Not ni Is Nothing
                idlist.Remove(ni.Value.PosID)
                ni = ni.Next
            End While

            ' The list is not full here, so fewer than MaxConThread unique IDs were removed and at
            ' least one remains.
            Return idlist.First.Value
        End SyncLock
    End Function

    'Gets the Xth element of the array
    Private Function GetFieldByPosID(ByVal PosID As Integer, ByRef list As LinkedList(Of Cache)) As Cache

        ' Linear search; returns Nothing when no entry has that PosID.
        Dim l As LinkedListNode(Of Cache) = list.First
        While Not l Is Nothing
            If l.Value.PosID = PosID Then
                Return l.Value
            End If
            l = l.Next
        End While
        Return Nothing

    End Function
    'Gets the next filled element of the array
    Private Function GetFirstFilledCache() As Cache

        ' Claims the first UnHandled entry by setting it to Capturing under the "cachestatus"
        ' lock, so a later scan skips it; returns Nothing when none is left.
        Dim l As LinkedListNode(Of Cache) = FieldList.First
        Dim fd As Cache = Nothing
        While Not l Is Nothing

            SyncLock "cachestatus"
                If l.Value.Status = Cache.CacheStatus.UnHandled Then
                    fd = l.Value
                    fd.Status = Cache.CacheStatus.Capturing
                End If
            End SyncLock

            If fd IsNot Nothing Then
                Return fd
            End If

            l = l.Next
        End While

        Return fd
    End Function

    ''' <summary>
    ''' Disposes the bitmaps of the entries still in the list; captured entries have already
    ''' disposed theirs.
    ''' </summary>
    Public Sub Dispose()
        Dim l As LinkedListNode(Of Cache) = FieldList.First
        While Not l Is Nothing

            l.Value.Dispose()
            l = l.Next
        End While
    End Sub
#End Region
End Class
