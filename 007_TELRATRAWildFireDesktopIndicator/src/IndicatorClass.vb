' Reports the progress of a long operation either on its own winProcess window or, by default, on
' the host application's status-bar progress bar, chosen by SelfIndication at each call. A caller
' sets Application and SelfIndication, calls Prepare with the step count, then StartProcess, then
' StepIndicator once per unit of work and ShowMessage as needed, and ends with StopProcess.
' Prepare and StepIndicator share the step counter ind and the scale factor kft. VerifyWindow
' creates the window lazily and wires its cancel button to IsCancel, which the caller can read
' between steps. Each of the five progress methods ends with DoEvents so the display repaints
' while work runs on the same thread.
Imports System.Windows.Forms
Imports ESRI.ArcGIS.esriSystem
Imports TELRATRA.WildFire.Desktop.Interface
Imports ESRI.ArcGIS.Framework

Public Class IndicatorClass
    Implements IIndicator
#Region "Declarations"
    ''' <summary>
    ''' Status-bar mode reaches the progress bar through this, so it must be set before Prepare or
    ''' any other call while SelfIndication is off.
    ''' </summary>
    Private esriApplication As IApplication

    Dim TimeBeg As Date
    Dim TimeEnd As Date
    Dim oldStr As String
    'Индикатор процесса
    Dim kft As Double
    ''' <summary>
    ''' Steps taken since the last Prepare; the shown position is ind times kft, not ind itself.
    ''' </summary>
    Dim ind As Integer
    'Принадлежность класса
    Dim bSelfIndication As Boolean
    ''' <summary>
    ''' Created on first need by VerifyWindow and reused after that.
    ''' </summary>
    Dim wProcess As winProcess
    'Отмена
    Dim bIsCancel As Boolean
    'Возможна ли отмена
    Dim bCanCancel As Boolean
#End Region

    ''' <summary>
    ''' Подготавливает индикатор
    ''' </summary>
    ''' <param name="Max">Максимальное значение индикатора</param>
    ''' <remarks></remarks>
    Public Sub Prepare(ByVal Max As Integer) Implements IIndicator.Prepare
        ' Resetting the cancel flag here keeps a cancel from an earlier run from stopping the new
        ' one.
        ind = 0
        IsCancel = False
        If SelfIndication Then
            VerifyWindow()

            wProcess.pbStatus.Value1 = ind
            ' A bar never gets a range above 100 and larger counts are scaled instead. For
            ' example, Max 250 gives kft 0.4, so step 125 shows 50 of 100, while Max 40 keeps
            ' range 40 and kft 1.
            If Max > 100 Then
                wProcess.pbStatus.Maximum = 100
                kft = 100 / Max
            Else
                wProcess.pbStatus.Maximum = Max
                kft = 1
            End If
        Else
            Application.StatusBar.ProgressBar.Position = ind
            If Max > 100 Then
                Application.StatusBar.ProgressBar.MaxRange = 100
                kft = 100 / Max
            Else
                Application.StatusBar.ProgressBar.MaxRange = Max
                kft = 1
            End If
            Application.StatusBar.ProgressBar.Show()
        End If
        ' Pumps pending window messages so the new range is drawn and a cancel click can be
        ' handled while the caller keeps the thread busy.
        System.Windows.Forms.Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Свойство задающее собственный индикатор, если иное - по умолчанию - ArcMap-овский прогресс
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property SelfIndication As Integer Implements IIndicator.SelfIndication
        Get
            ' The Boolean field is returned through an Integer property, so True comes back as -1,
            ' and any nonzero value that is set turns window mode on.
            Return bSelfIndication
        End Get
        Set(ByVal value As Integer)
            bSelfIndication = value
            ' Turning window mode on creates the form at once without showing it; StartProcess
            ' shows it.
            If value Then
                VerifyWindow()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Вывод сообщения
    ''' </summary>
    ''' <param name="Mes">Сообщение</param>
    ''' <remarks></remarks>
    Public Sub ShowMessage(ByVal Mes As String) Implements IIndicator.ShowMessage
        If SelfIndication Then
            VerifyWindow()

            wProcess.laStatus.Text = Mes
        Else
            Application.StatusBar.ProgressBar.Message = Mes
        End If
        System.Windows.Forms.Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Начинает процесс
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub StartProcess() Implements IIndicator.StartProcess

        If SelfIndication Then
            VerifyWindow()

            wProcess.Show()
        Else
            Application.StatusBar.ProgressBar.Show()
        End If
        System.Windows.Forms.Application.DoEvents()

    End Sub
    ''' <summary>
    ''' Сдвигает позицию индикатора вперед на единицу
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub StepIndicator() Implements IIndicator.StepIndicator
        ' The position is recomputed from the counter each time rather than added to, so rounding
        ' of ind times kft does not build up across steps.
        ind = ind + 1
        If SelfIndication Then
            VerifyWindow()

            wProcess.pbStatus.Value1 = ind * kft
        Else
            Application.StatusBar.ProgressBar.Position = ind * kft
        End If
        System.Windows.Forms.Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Заканчивает процесс
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub StopProcess() Implements IIndicator.StopProcess

        ' Sets the bar back to zero before closing or hiding it, so the next run starts from an
        ' empty bar.
        If SelfIndication Then
            VerifyWindow()

            wProcess.pbStatus.Value1 = 0
            wProcess.Close()
        Else
            Application.StatusBar.ProgressBar.Position = 0
            Application.StatusBar.ProgressBar.Hide()
        End If
        System.Windows.Forms.Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Свойство, задающее приложение
    ''' </summary>
    ''' <value>Приложение - (IApplication)</value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Application() As ESRI.ArcGIS.Framework.IApplication Implements IIndicator.Application
        Get
            Return esriApplication
        End Get
        Set(ByVal value As ESRI.ArcGIS.Framework.IApplication)
            esriApplication = value
        End Set
    End Property
    ''' <summary>
    ''' Возвращает или задает отмену процесса
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property IsCancel As Boolean Implements IIndicator.IsCancel
        Get
            Return bIsCancel
        End Get
        Set(ByVal value As Boolean)
            bIsCancel = value
        End Set
    End Property
   
    ''' <summary>
    ''' Нажатие на кнопку Cancel
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CancelClick()
        ' Only raises the flag; nothing here interrupts the work, so the caller has to check
        ' IsCancel.
        IsCancel = True
    End Sub
 
    ''' <summary>
    '''Возвращает или задает возможность отмены процесса
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property CanCancel As Boolean Implements IIndicator.CanCancel
        Get
            Return bCanCancel
        End Get
        Set(ByVal value As Boolean)
            bCanCancel = value
            ' The window must exist to show or hide its cancel button, so setting this creates the
            ' form in either mode.
            VerifyWindow()

            wProcess.buCancel.Visible = value
        End Set
    End Property
   
    Sub New()
        'Инициализация
        
    End Sub
    ''' <summary>
    ''' Проверка на существование окна
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub VerifyWindow()
        ' The form is created and its cancel handler attached only once, so repeated calls never
        ' attach duplicate handlers.
        If wProcess Is Nothing Then

            wProcess = New winProcess
            AddHandler wProcess.buCancel.Click, AddressOf CancelClick
        End If
    End Sub
End Class
