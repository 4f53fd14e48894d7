using System.Collections.Generic;
using System.Drawing;
using System.Timers;
using System.Windows.Forms;

namespace Mireria.ApiFiscalNFeManager.Util
{
    public static class Util_Notification
    {
        private static NotifyIcon notify;
        private static Queue<Notification> notificationQueue; // Fila para armazenar as notificações pendentes
        private static System.Timers.Timer notificationTimer; // Timer para controlar o tempo de exibição das notificações
        private static bool isNotificationActive; // Flag para controlar se uma notificação está em exibição

        /// <summary>
        /// The static constructor shows the tray icon the first time the class is used and takes
        /// its icon from the running executable.
        /// </summary>
        static Util_Notification()
        {
            notify = new NotifyIcon();
            notificationQueue = new Queue<Notification>();
            notificationTimer = new System.Timers.Timer();
            isNotificationActive = false;

            Icon icon = Icon.ExtractAssociatedIcon(Application.ExecutablePath);

            notify.Icon = icon;
            notify.Visible = true;

            notificationTimer.Interval = 1000; // tempo entre notificações de notificação em milisegundos
            notificationTimer.Elapsed += OnNotificationTimerElapsed;
            // With AutoReset false, the timer fires once per notification, and
            // ShowNextNotification restarts it.
            notificationTimer.AutoReset = false;
        }

        /// <summary>
        /// tempoVisivel is in milliseconds. Notifications are shown one at a time, in the order
        /// they were queued.
        /// </summary>
        public static void SetNotification(string titulo, string mensagem, ToolTipIcon iconeDoBalao = ToolTipIcon.Info, int tempoVisivel = 7000)
        {
            notificationQueue.Enqueue(new Notification(titulo, mensagem, iconeDoBalao, tempoVisivel)); // Adiciona a notificação na fila
            ShowNextNotification(); // Inicia a exibição das notificações (se não houver uma notificação ativa no momento)

            //Bom pontuar que notificações anteriores não tem necessidade de serem exibidas no momento em que surgiram, então, se a fila apenas para de receber notificações novas,
            //ele ira automaticamente pegar o valor na memória e executar até todas as notificações mandadas tenham sido enviadas.
        }

        private static void ShowNextNotification()
        {
            // The queue and the flag are not locked. The timer's Elapsed event runs on a
            // thread-pool thread while callers may enqueue from other threads.
            if (notificationQueue.Count > 0 && !isNotificationActive)
            {
                Notification notification = notificationQueue.Dequeue();

                notify.BalloonTipIcon = notification.IconeDoBalao;
                notify.BalloonTipTitle = notification.Titulo;
                notify.BalloonTipText = notification.Mensagem;

                notify.ShowBalloonTip(notification.TempoVisivel);

                isNotificationActive = true;
                // With the default 7000 ms, the next balloon waits 8000 ms.
                notificationTimer.Interval = notification.TempoVisivel + 1000; // Adiciona 1 segundo ao tempo de exibição
                notificationTimer.Start();
            }
        }

        private static void OnNotificationTimerElapsed(object sender, ElapsedEventArgs e)
        {
            isNotificationActive = false;
            ShowNextNotification();
        }
    }

    public class Notification
    {
        public string Titulo { get; }
        public string Mensagem { get; }
        public ToolTipIcon IconeDoBalao { get; }
        public int TempoVisivel { get; }

        public Notification(string titulo, string mensagem, ToolTipIcon iconeDoBalao, int tempoVisivel)
        {
            Titulo = titulo;
            Mensagem = mensagem;
            IconeDoBalao = iconeDoBalao;
            TempoVisivel = tempoVisivel;
        }
    }
}
