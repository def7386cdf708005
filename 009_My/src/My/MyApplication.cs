/*
 * Runs the application's licensing. At startup it loads either a floating license from a remote
 * license server or a locally installed key, chosen by a flag in ConfigSettings.xml. If neither
 * loads, it shows an evaluation dialog, which can run in trial mode, exit, or open license
 * installation. Installing either kind of license writes that choice back to the settings file, so
 * the next start takes the same path. A floating license, once obtained, is renewed every 30
 * seconds by a UI timer that asks the server again; a failed renewal sends the user back through
 * the startup flow, and shutdown releases the license to the server.
 */
using System;
using Autodesk.AutoCAD.DatabaseServices;
using static System.Windows.Forms.MessageBox;
using Infralution.Licensing.Forms;
using SLLicenseManagerService;
using System.Net;
using System.Reflection;
using System.Windows.Forms;

namespace My
{
    internal class MyApplication : Microsoft.VisualBasic.ApplicationServices.ApplicationBase
    {
        /// <summary>
        /// Provider handed to the install dialog so it can validate and store a key;
        /// LoadLocalLicense creates its own provider instead of using this one.
        /// </summary>
        private LocalLicenseProvider _localLicenseProvider;
        /// <summary>
        /// Non-null once a local key has been loaded or installed; LicenseInstalled treats this or
        /// _floatingLicense being non-null as licensed.
        /// </summary>
        private Infralution.Licensing.Forms.AuthenticatedLicense _localLicense;
        /// <summary>
        /// Held floating license; being non-null also enables the renewal work in the timer tick,
        /// and ReleaseFloatingLicense clears it.
        /// </summary>
        private SLLicenseManagerService.FloatingLicense _floatingLicense;
        private System.Windows.Forms.Timer _floatingLicenseTimer;

        /// <summary>
        /// True only when the user picked Run in the evaluation dialog during startup; it is reset
        /// to false before each dialog is shown.
        /// </summary>
        public bool _evalMode = false;
        /// <summary>
        /// Filled by GetFloatingLicense from the server's reply and then read by the version check
        /// in the load methods, so that call must come first.
        /// </summary>
        private string _productVersion = "";
        /// <summary>
        /// Guards the timer tick against running its renewal again while an earlier tick is still
        /// inside it.
        /// </summary>
        private bool inside;
        public MyApplication():base()
        {
            _localLicenseProvider = new LocalLicenseProvider();
            inside = false;
        }

        /// <summary>
        /// Gets a floating license from the given server, asking the user to Retry until it
        /// succeeds or they cancel. On success it starts the renewal timer and records the server
        /// in the settings, so LoadLicense takes the floating path on the next start. Unlike
        /// LoadFloatingLicense, no product version check is made here. If the user cancels, it
        /// returns false and saves nothing.
        /// </summary>
        public bool InstallFloatingLicense(string serverAddress, int serverPort)
        {
            _floatingLicense = GetFloatingLicense(serverAddress, serverPort);
            if (_floatingLicense != null)
            {
                StartFloatingLicenseTimer();
                //Save the server address in the settings file
                XMLHelper.Write_XML_Value(LocalLicenseProvider._appDataPath + @"\ConfigSettings.xml", "/userSettings/FloatingLicenseApp/UseFloatingLicense", "value", true.ToString());
                XMLHelper.Write_XML_Value(LocalLicenseProvider._appDataPath + @"\ConfigSettings.xml", "/userSettings/FloatingLicenseApp/LicenseServerAddress", "value", serverAddress);
                XMLHelper.Write_XML_Value(LocalLicenseProvider._appDataPath + @"\ConfigSettings.xml", "/userSettings/FloatingLicenseApp/LicenseServerPort", "value", serverPort.ToString());
            }
            return _floatingLicense != null;
        }

        /// <summary>
        /// Shows the key install dialog seeded with any current local license, and the dialog's
        /// result replaces _localLicense, so a cancelled dialog can leave it null. On success the
        /// settings flag is switched to local, so the next start takes the local path.
        /// </summary>
        public bool InstallLocalLicense()
        {
            Infralution.Licensing.Forms.AuthenticatedLicenseInstallForm frm = new Infralution.Licensing.Forms.AuthenticatedLicenseInstallForm();
            _localLicense = frm.ShowDialog(_localLicenseProvider, _localLicense);
            if (_localLicense != null)
                XMLHelper.Write_XML_Value(LocalLicenseProvider._appDataPath + @"\ConfigSettings.xml", "/userSettings/FloatingLicenseApp/UseFloatingLicense", "value", false.ToString());
            return _localLicense != null;
        }

        /// <summary>
        /// Lets the user pick which kind of license to install. The form's result is not read here,
        /// so the startup loop learns the outcome by calling LoadLicense again.
        /// </summary>
        public void InstallLicense()
        {
            LicenseSelectForm frm = new LicenseSelectForm();
            frm.ShowDialog();
        }

        public bool LicenseInstalled { get { return _localLicense != null || _floatingLicense != null; } }

        public void MyApplication_Startup(object sender, Microsoft.VisualBasic.ApplicationServices.StartupEventArgs e)
        {
            // Keeps trying until a license loads, showing the evaluation dialog after each
            // failure. Run returns in evaluation mode, and Exit returns with no license and
            // _evalMode false. Install opens license selection, then loops so LoadLicense runs
            // again with the newly written settings. A dialog result matching none of these cases
            // also loops.
            while (!LoadLicense())
            {
                //Bring up the evaluation dialog if a license is not found.
                EvaluationMonitor evalMonitor = new
                    RegistryEvaluationMonitor(LocalLicenseProvider._evalPassword);
                EvaluationDialog evalDialog = new EvaluationDialog();
                evalDialog.ProductName = LocalLicenseProvider._programName;
                _evalMode = false;
                switch (evalDialog.ShowDialog(evalMonitor))
                {
                    case EvaluationDialogResult.Run :
                        _evalMode = true;
                        return;
                    case EvaluationDialogResult.Exit :
                        return;
                    case EvaluationDialogResult.Install :
                        InstallLicense();
                        break;
                }
            }
        }

        /// <summary>
        /// Returns the floating seat to the server when the application shuts down.
        /// </summary>
        public void MyApplication_Shutdown(object sender, EventArgs e)
        {
            ReleaseFloatingLicense();
        }


        static void CurrentDomain_AssemblyResolve(object sender, Autodesk.AutoCAD.ApplicationServices.CommandEventArgs e)
        {

        }
        private static Assembly MyResolveEventHandler(object sender, ResolveEventArgs args)
        {
            Console.WriteLine("Resolving...");
            //This handler is called only when the common language runtime tries to bind to the assembly and fails.  
            return typeof(FloatingLicense).Assembly;
        }


        private static void InstantiateMyTypeSucceed(AppDomain domain)
        {
            try
            {
                String assemblytext = System.Reflection.Assembly.GetCallingAssembly().FullName;
                domain.CreateInstance(assemblytext, "FloatingLicense");
            }
            catch (Exception exception)
            {
                Console.WriteLine();
                Console.WriteLine(exception.Message);
            }
        }

        private static void InstantiateMyTypeFail(AppDomain domain)
        {
            try
            {
                domain.CreateInstance("Assembly text name, Version, Culture, PublicKeyToken", "MyType");
            }
            catch (Exception exception)
            {
                Console.WriteLine();
                Console.WriteLine(exception.Message);
            }
        }

        /// <summary>
        /// Loops until the server grants a license, or until the user presses Cancel, in which case
        /// it returns null. Each attempt resolves the host name, connects to the remoting endpoint,
        /// asks for a license for this machine's name and reads the server's product version into
        /// _productVersion. A seat-limit error and any other error, including a failed name lookup,
        /// each produce their own Retry/Cancel message.
        /// </summary>
        public FloatingLicense GetFloatingLicense(string serverAddress, int serverPort)
        {
            string message = null;
            FloatingLicense license = null;
            while (license == null)
            {
                message = null;

                try
                {
                    // LICENSE SERVER  DEBUGGING CODE THIS CODE IS HELPPUL WHEN DEBUGIIONG

                    AppDomain myDomain = AppDomain.CurrentDomain;
                    InstantiateMyTypeFail(myDomain);
                    myDomain.AssemblyResolve += MyResolveEventHandler;
                    InstantiateMyTypeFail(myDomain);
                    InstantiateMyTypeSucceed(myDomain);
                    // done test


                    IPHostEntry host;
                    host = Dns.GetHostEntry(serverAddress);
                    string address = host.AddressList[0].ToString();
                    string serverAddressComplete = "";
                    try
                    {
                        if (serverAddress == "127.0.0.1")
                            serverAddressComplete = string.Format("tcp://{0}:{1}/LicenseServer", serverAddress, serverPort);
                        else
                            serverAddressComplete = string.Format("tcp://{0}:{1}/LicenseServer", address, serverPort);
                    }
                    catch (Exception ex)
                    {
                        serverAddressComplete = string.Format("tcp://{0}:{1}/LicenseServer", serverAddress, serverPort);
                    }
                    // Activator.GetObject only builds a remoting proxy, and the server is first
                    // contacted by the GetLicense call on the next line, so connection failures
                    // surface there and are caught below.
                    LicenseServer server = Activator.GetObject(typeof(LicenseServer), serverAddressComplete) as LicenseServer;
                    license = server.GetLicense(System.Environment.MachineName);

                    _productVersion = server.GetProductVersion(System.Environment.MachineName);
                    myDomain.AssemblyResolve -= MyResolveEventHandler;
                }
                catch (LicenseLimitException ex)
                {
                    message = string.Format("The maximum allowed number ({0}) of floating licenses are currently already in use on other computers.  Close the application on another computer and click Retry to try to obtain a license again.", ex.Limit);
                }
                catch (Exception ex)
                {
                    message = string.Format("An error occurred while verifying your license: Error: {0} License Server: {1} Check that the License Server is running and click Retry to reconnect to the License Server. {2} ", ex.Message, serverAddress, ex.InnerException);
                }
                if (message != null)
                {
                    // Retry restarts the while loop with a fresh attempt; Cancel breaks out with
                    // license still null.
                    DialogResult dr = Show(message, "Licensing Error", MessageBoxButtons.RetryCancel, MessageBoxIcon.Error);
                    if (dr == DialogResult.Cancel)
                    {
                        break;
                    }
                }
            }
            return license;
        }
        /// <summary>
        /// Loads the local key only if none is held yet; a key that is already loaded returns true
        /// without being checked again. The product info is split on '|' into count, name and
        /// expiry. A numeric count above zero marks a floating key, which is rejected. With a count
        /// of zero or less and a non-empty expiry, the trial clock must be valid and the expiry
        /// must not have passed; otherwise the key is cleared. Exceptions, such as a date that does
        /// not parse, go to the caller, and LoadLicense catches them and reports false.
        /// </summary>
        public bool LoadLocalLicense()
        {
            if (_localLicense == null)
            {
                LocalLicenseProvider prov = new LocalLicenseProvider();
                _localLicense = (AuthenticatedLicense)prov.GetLicense(true);

                // We have a user string that looks someting like this. NumberOfFloatingLicense | ActionSetName | Expiry date // example: 5|Steel Drafting|30-12-2011
                string[] productInfo = _localLicense.ProductInfo.Split('|');
                if (productInfo.Length > 0)
                {
                    if (Microsoft.VisualBasic.Information.IsNumeric(productInfo[0]))
                    {
                        int o = Convert.ToInt32(productInfo[0]);
                        if (o > 0)
                        {
                            // It is a floating license so abort
                            Show("This license key is a floating license and must be installed using the License Service", "Licensing Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                            _localLicense = null;
                        }
                        else
                        {
                            // Expiry Date
                            if (productInfo[2] != "")
                            {
                                EvaluationMonitor evalMonitor = new RegistryEvaluationMonitor(LocalLicenseProvider._evalPassword);
                                // The evaluation monitor's Invalid flag is checked before the date
                                // comparison; when it is set, the key is cleared and false is
                                // returned straight away.
                                if (evalMonitor.Invalid)
                                {
                                    Show("There appears to be an error starting your trial. Please make sure the computer clock is not set back and try again.");
                                    _localLicense = null;
                                    return false;
                                }
                                System.Globalization.CultureInfo enUS = System.Globalization.CultureInfo.InvariantCulture;
                                string format = "dd-MM-yyyy"; // Expiry date format chosen.

                                DateTime dt = DateTime.ParseExact(productInfo[2], format, enUS);
                                // The current time, including the time of day, is compared with
                                // the parsed date at midnight, so a key counts as expired as soon
                                // as its expiry day begins.
                                if (DateTime.Compare(DateTime.Now, dt) > 0)
                                {
                                    // Expired
                                    Show("This license key has expired", "Licensing Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                                    _localLicense = null;
                                }
                            }
                        }
                    }
                }

            }
            return _localLicense != null;
        }
        /// <summary>
        /// Requests a floating license only when none is held and a server address is stored in the
        /// settings. After a grant, the server's product version minus _programsYearVersion must be
        /// 0 to 3. For example, with _programsYearVersion 10, server version 13 gives 3 and is
        /// accepted, 14 gives 4 and is rejected, and 9 gives -1 and is rejected. A rejection clears
        /// the license. An empty version skips the check and keeps the license without starting the
        /// timer.
        /// </summary>
        public bool LoadFloatingLicense()
        {
            if (_floatingLicense == null && ((String.IsNullOrEmpty(XMLHelper.Read_XML_Value(LocalLicenseProvider._appDataPath + @"\ConfigSettings.xml", "/userSettings/FloatingLicenseApp/LicenseServerAddress", "value")) == false)))
            {
                _floatingLicense = GetFloatingLicense(XMLHelper.Read_XML_Value(LocalLicenseProvider._appDataPath + @"\ConfigSettings.xml", "/userSettings/FloatingLicenseApp/LicenseServerAddress", "value"), Convert.ToInt32(XMLHelper.Read_XML_Value(LocalLicenseProvider._appDataPath + @"\ConfigSettings.xml", "/userSettings/FloatingLicenseApp/LicenseServerPort", "value")));
                int year = 0;
                if (_floatingLicense != null)
                {
                    try
                    {
                        if (_productVersion != "")
                        {
                            year = Convert.ToInt32(_productVersion);
                            int diff = year - LocalLicenseProvider._programsYearVersion;
                            bool returnValue = (diff > -1 & diff < 4);

                            if (returnValue)
                            {
                                StartFloatingLicenseTimer();
                            }
                            else
                            {
                                Show("The program your are running is more than 4 versions older than the license installed on your server. You can only run the current version plus the previous 3 versions.");
                                _floatingLicense = null;
                                return false;
                            }
                        }
                    }
                    catch (Exception ex)
                    {
                        // Convert.ToInt32 throws on a non-numeric version; the message is shown
                        // and the license is dropped.
                        Show(ex.Message);
                        year = 0;
                        _floatingLicense = null;
                        return false;
                    }
                }
            }
            return _floatingLicense != null;
        }
        /// <summary>
        /// Applies the same version check as LoadFloatingLicense, but always asks the server again,
        /// replacing any license held, and reads the address and port from the settings without
        /// checking that they are present. The timer tick uses this for renewal; calling
        /// StartFloatingLicenseTimer again does nothing once the timer exists.
        /// </summary>
        public bool LoadFloatingLicenseRenew()
        {
            _floatingLicense = GetFloatingLicense(XMLHelper.Read_XML_Value(LocalLicenseProvider._appDataPath + @"\ConfigSettings.xml", "/userSettings/FloatingLicenseApp/LicenseServerAddress", "value"), Convert.ToInt32(XMLHelper.Read_XML_Value(LocalLicenseProvider._appDataPath + @"\ConfigSettings.xml", "/userSettings/FloatingLicenseApp/LicenseServerPort", "value")));
            int year = 0;
            if (_floatingLicense != null)
            {
                try
                {
                    if (_productVersion != "")
                    {
                        year = Convert.ToInt32(_productVersion);
                        int diff = year - LocalLicenseProvider._programsYearVersion;
                        bool returnValue = (diff > -1 & diff < 4);

                        if (returnValue)
                        {
                            StartFloatingLicenseTimer();
                        }
                        else
                        {
                            Show("The program your are running is more than 4 versions older than the license installed on your server. You can only run the current version plus the previous 3 versions.");
                            _floatingLicense = null;
                            return false;
                        }
                    }
                }
                catch (Exception ex)
                {
                    Show(ex.Message);
                    year = 0;
                    _floatingLicense = null;
                    return false;
                }
            }
            return _floatingLicense != null;
        }

/// <summary>
/// Picks the license path from the UseFloatingLicense setting: when true it tries only the floating
/// license, otherwise only the local one. Any exception from reading the settings or loading makes
/// it return false, which sends startup to the evaluation dialog.
/// </summary>
private bool LoadLicense()
{
    bool functionReturnValue = false;
    try
    {
        bool UseFloatingLicense = Convert.ToBoolean(XMLHelper.Read_XML_Value(LocalLicenseProvider._appDataPath + @"\ConfigSettings.xml", "/userSettings/FloatingLicenseApp/UseFloatingLicense", "value"));
        if (UseFloatingLicense)
        {
            return LoadFloatingLicense();
        }
        functionReturnValue = LoadLocalLicense();
    }
    catch (Exception ex)
    {
    }

    return functionReturnValue;
}


        /// <summary>
        /// Tells the server the seat is free and clears the field. If Release throws, the error is
        /// swallowed and the field keeps its value.
        /// </summary>
        public void ReleaseFloatingLicense()
        {
            if (_floatingLicense != null)
            {
                try
                {
                    _floatingLicense.Release();
                    _floatingLicense = null;
                }
                catch (Exception ex)
                {
                }
            }
        }
        /// <summary>
        /// Creates and starts the 30-second renewal timer the first time only. A Windows Forms
        /// timer raises Tick on the UI thread through the message loop, so ticks run between user
        /// interface events rather than alongside them.
        /// </summary>
        public void StartFloatingLicenseTimer()
        {
            try
            {
                if (_floatingLicenseTimer == null)
                {
                    _floatingLicenseTimer = new System.Windows.Forms.Timer();
                    _floatingLicenseTimer.Interval = 30000; // 30 seconds
                    _floatingLicenseTimer.Tick += new System.EventHandler(this._floatingLicenseTimer_Tick);
                    _floatingLicenseTimer.Start();
                }
            }
            catch (Exception ex)
            {
            }
        }
        /// <summary>
        /// Renews only while a floating license is held. A failed renewal clears the license and
        /// reruns the startup flow, which may show the evaluation dialog or license installation.
        /// If anything throws, the message is shown and one fresh LoadFloatingLicense attempt is
        /// made.
        /// </summary>
        public void _floatingLicenseTimer_Tick(Object sender, EventArgs e)
        {
            if (_floatingLicense != null)
            {
                try
                {
                    // While a tick is renewing, its message boxes and dialogs keep the message
                    // loop running, so further ticks can arrive; this flag makes those ticks skip
                    // the renewal.
                    if (inside == false)
                    {
                        inside = true;
                        if (LoadFloatingLicenseRenew() == false)
                        {
                            _floatingLicense = null;
                            MyApplication_Startup(null, null);

                        }
                        inside = false;
                    }
                }
                catch (Exception ex)
                {
                    Show(ex.Message);
                    _floatingLicense = null;
                    if (!LoadFloatingLicense())
                    { }

                }
            }
        }

        #region PathFuncs

        /// <summary>
        /// Returns the folder containing the executing assembly, taken from its Location path.
        /// </summary>
        public String GetLocation()
        {
            string path = Assembly.GetExecutingAssembly().Location;    // full path of myApp.DLL
            string directory = System.IO.Path.GetDirectoryName(path);
            return directory;
        }


        #endregion
    }

}
