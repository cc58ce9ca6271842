// A stand-in for the Silverlight browser plug-in's part, not Silverlight itself: it starts and ends the
// application and delivers clicks, sending what the application throws to Application.UnhandledException.
namespace System.Windows
{
    public static class Plugin
    {
        public static void Start(Application application)
        {
            Run(application.OnStartup);
        }

        /// <summary>A click on a CheckBox toggles it.</summary>
        public static void Click(Controls.CheckBox checkBox)
        {
            Run(() => checkBox.IsChecked = checkBox.IsChecked != true);
        }

        public static void Exit(Application application)
        {
            application.OnExit();
        }

        /// <summary>An exception is thrown on only if not handled; then what was queued on the dispatcher runs.</summary>
        private static void Run(Action action)
        {
            try
            {
                action();
            }
            catch (Exception exception)
            {
                if (!Application.Current.OnUnhandledException(exception))
                {
                    throw;
                }
            }
            Deployment.Current.Dispatcher.RunQueued();
        }
    }
}
