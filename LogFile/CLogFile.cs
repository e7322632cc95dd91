using System;
using System.IO;
using Microsoft.VisualBasic;

namespace LogFile
{
    /// <summary>
    /// This is a static, process-wide logger. All state is held in static fields, including the
    /// shared fStream handle that is reopened for each entry.
    /// </summary>
    public class CLogFile
    {
        #region '* Constantes y variables

        //* Niveles de error
        const int Debug = 1;
        const int Warn = 2;
        const int Err = 3;
        /// <summary>
        /// The levels are compared in getLevel and addEvent. Cabecera marks the start-up header
        /// rather than a severity.
        /// </summary>
        const int Cabecera = 4;

        //* Tamaño máximo del fichero 2MB
        const int DOS_MEGAS = 2097152;

        //* Nombre del fichero
        const string fileName1 = "OctopusUC0.log";
        const string fileName2 = "OctopusUC1.log";
        const string fileName3 = "OctopusUC2.log";

        //* Información de la aplicación
        static Microsoft.VisualBasic.ApplicationServices.ApplicationBase application = new Microsoft.VisualBasic.ApplicationServices.ApplicationBase();

        //* Directorio del fichero
        const string folderName = "LogsOctopusUC";
        /// <summary>
        /// The path has the form AppData\&lt;CompanyName&gt;\LogsOctopusUC. The company name comes
        /// from the assembly attributes, so changing them moves the log folder.
        /// </summary>
        static string dir = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
            + Path.DirectorySeparatorChar + application.Info.CompanyName + Path.DirectorySeparatorChar
            + folderName;

        //* Manejador del fichero
        static FileStream fStream=null;

        //* Existe el fichero
        static bool fileExists;
        /// <summary>
        /// This flag is not read or written by any member of this class.
        /// </summary>
        static bool mostrandoErrorDragon = false;
        //* Evita registrar de nuevo un error mientras este hilo está registrando otro
        [ThreadStatic]
        static bool registrandoError = false;

        #endregion

        #region '* Acceso para otras clases

        /// <summary>
        /// This always points at file 0, the file currently being written, never at the rotated
        /// copies.
        /// </summary>
        public static string fileName
        {
            get
            {
                return dir + Path.DirectorySeparatorChar + fileName1;
            }
        }

        #endregion

        #region '* Funciones y procedimientos

        /// <summary>
        /// This should be called once at start-up. It makes sure the folder exists and writes the
        /// version and system header as the first entry of the session.
        /// </summary>
        public static void startLog()
        {
            try
            {
                if (!Directory.Exists(dir))
                {
                    Directory.CreateDirectory(dir);
                }

                //* Añadimos la carátula al log
                addEvent(Cabecera, "", "");
            }
            catch (Exception ex)
            {
                addError("Exception. CLogFile.vb - Sub startLog", ex);
            }
        }

        static string getLevel(int level)
        {
            try
            {
                switch (level)
                {
                    case Debug:
                        return "DEBUG @" + application.Info.AssemblyName;

                    case Warn:
                        return "WARNING @" + application.Info.AssemblyName;

                    case Err:
                        return "ERROR @" + application.Info.AssemblyName;

                    case Cabecera:
                        // The header shows major.minor and the revision in brackets, followed by
                        // the OS and runtime versions, on separate CRLF lines. Only startLog uses
                        // it.
                        return "****************** " + application.Info.AssemblyName + ". Version: " + application.Info.Version.Major + "." + application.Info.Version.Minor + " (" + application.Info.Version.Revision + ") ******************"
                            + "\r\n"
                            + "Sistema Operativo: " + Environment.OSVersion.VersionString
                            + "\r\n"
                            + ".Net Framework: " + System.Runtime.InteropServices.RuntimeEnvironment.GetSystemVersion();
                }
            }
            catch (Exception ex)
            {
                addError("Exception. CLogFile.vb - Function getLevel", ex);
            }
            // An unknown level gives an empty label, so the line still carries the timestamp.
            return string.Empty;
        }

        #region '* Funciones para añadir eventos

        //* Debug
        public static void addDebug(string msg)
        {
            try
            {
                // The public add methods pass their level here and send any failure back through
                // addError, so callers never see an exception from logging.
                addEvent(Debug,msg);
            }
            catch (Exception ex)
            {
                addError("Exception. CLogFile.vb - Sub addDebug", ex);
            }
        }

        //* Añadimos un evento
        static void addEvent(int level, string msg,string exMsg)
        {
            try
            {
                // The directory is checked again on every entry, so logging still works if
                // startLog was never called or the folder was deleted while the program was
                // running.
                if (!Directory.Exists(dir))
                {
                    Directory.CreateDirectory(dir);
                }

                //* Comprobamos el tamaño del fichero y si es preciso
                //* hacer el cambio de nombre
                fileSizeCheck(false);

                StreamWriter oW = null;
                try
                {
                    //* Abrimos el fichero
                    fStream = File.Open(dir + Path.DirectorySeparatorChar + fileName1, FileMode.OpenOrCreate);
                }
                catch(Exception e)
                {
                    #region '* Si el fichero esta en uso, no hacemos nada

                    #endregion
                }
                try
                {
                    //* Creamos el mensaje a grabar
                    DateTime ahora = DateTime.Now;
                    // Every line of an entry starts with the same prefix. Example: "05/03/2024
                    // 14:07:09: WARNING @App: ".
                    string msgLine = ahora.ToString("dd/MM/yyyy HH:mm:ss: ") + getLevel(level) + ": ";
                    //* Si no cabe el mensaje en el fichero
                    if (msg.Length + msgLine.Length + fStream.Length >= DOS_MEGAS)
                    {
                        //* Comprobamos el tamaño del fichero y si es preciso
                        //* hacer el cambio de nombre
                        fileSizeCheck(true);
                    }
                    //* Cerramos el fichero
                    fStream.Close();
                    //* Reabrimos el fichero de forma que pueda ser escrito por CLogFile,
                    //* notepad,wordpad,...
                    oW = new StreamWriter(dir + Path.DirectorySeparatorChar + fileName1, true);
                    //* Añadimos el mensaje
                    oW.WriteLine(msgLine + msg);
                    // The header entry has no exception text, so the "Exception message" line is
                    // written only for the other levels.
                    if (level != Cabecera)
                    {
                        oW.WriteLine(msgLine + "Exception message: " + exMsg);
                    }
                    oW.WriteLine();
                    //* Cerramos el fichero
                    oW.Close();
                }
                catch (Exception e)
                {
                    if (fStream != null)
                    {
                        fStream.Close();
                    }
                    if (oW != null)
                    {
                        oW.Close();
                    }
                }
            }
            catch (Exception ex)
            {
                addErrorSinRepetir("Exception. CLogFile.vb - Sub addEvent", ex);
            }
        }

        //* Añadimos un evento
        static void addEvent(int level, string msg)
        {
            try
            {
                if (!Directory.Exists(dir))
                {
                    Directory.CreateDirectory(dir);
                }
                //* Comprobamos el tamaño del fichero y si es preciso
                //* hacer el cambio de nombre
                fileSizeCheck(false);

                StreamWriter oW = null;
                try
                {
                    //* Abrimos el fichero
                    fStream = File.Open(dir + Path.DirectorySeparatorChar + fileName1, FileMode.OpenOrCreate);
                }
                catch (Exception e)
                {
                    #region '* Si el fichero esta en uso, no hacemos nada

                    #endregion
                }
                try
                {
                    //* Creamos el mensaje a grabar
                    DateTime ahora = DateTime.Now;
                    string msgLine = ahora.ToString("dd/MM/yyyy HH:mm:ss: ") + getLevel(level) + ": ";
                    //* Si no cabe el mensaje en el fichero
                    if (msg.Length + msgLine.Length + fStream.Length >= DOS_MEGAS)
                    {
                        //* Comprobamos el tamaño del fichero y si es preciso
                        //* hacer el cambio de nombre
                        fileSizeCheck(true);
                    }
                    //* Cerramos el fichero
                    fStream.Close();
                    //* Reabrimos el fichero de forma que pueda ser escrito por CLogFile,
                    //* notepad,wordpad,...
                    oW = new StreamWriter(dir + @"\" + fileName1, true);
                    //* Añadimos el mensaje
                    oW.WriteLine(msgLine + msg);
                    oW.WriteLine();
                    //* Cerramos el fichero
                    oW.Close();
                }
                catch (Exception e)
                {
                    if (oW != null)
                    {
                        oW.Close();
                    }
                    if (fStream != null)
                    {
                        fStream.Close();
                    }
                }
            }
            catch (Exception ex)
            {
                addError("Exception. CLogFile.vb - Sub addEvent", ex);
            }
        }

        //* Añadimos un evento
        static void addEvent(int level, string msg, Exception e)
        {
            try
            {
                if (!Directory.Exists(dir))
                {
                    Directory.CreateDirectory(dir);
                }

                //* Comprobamos el tamaño del fichero y si es preciso
                //* hacer el cambio de nombre
                fileSizeCheck(false);

                StreamWriter oW = null;
                try
                {
                    //* Abrimos el fichero
                    fStream = File.Open(dir + Path.DirectorySeparatorChar + fileName1, FileMode.OpenOrCreate);
                }
                catch (Exception e1)
                {
                    #region '* Si el fichero esta en uso, no hacemos nada

                    #endregion
                }
                try
                {
                    //* Creamos el mensaje a grabar
                    DateTime ahora = DateTime.Now;
                    string msgLine = ahora.ToString("dd/MM/yyyy HH:mm:ss: ") + getLevel(level) + ": ";
                    //* Si no cabe el mensaje en el fichero
                    if (msg.Length + msgLine.Length + fStream.Length >= DOS_MEGAS)
                    {
                        //* Comprobamos el tamaño del fichero y si es preciso
                        //* hacer el cambio de nombre
                        fileSizeCheck(true);
                    }
                    //* Cerramos el fichero
                    fStream.Close();
                    //* Reabrimos el fichero de forma que pueda ser escrito por CLogFile,
                    //* notepad,wordpad,...
                    oW = new StreamWriter(dir + Path.DirectorySeparatorChar + fileName1, true);
                    //* Añadimos el mensaje
                    if (msg.Length > 0)
                    {
                        oW.WriteLine(msgLine + msg);
                    }
                    oW.WriteLine(msgLine + "Exception message: " + e.ToString());
                    oW.WriteLine();
                    //* Cerramos el fichero
                    oW.Close();
                }
                catch (Exception e2)
                {
                    if (oW != null)
                    {
                        oW.Close();
                    }
                    if (fStream != null)
                    {
                        fStream.Close();
                    }
                }
            }
            catch (Exception ex)
            {
                addErrorSinRepetir("Exception. CLogFile.vb - Sub addEvent", ex);
            }
        }

        //* Warning
        public static void addWarn(string msg)
        {
            try
            {
                addEvent(Warn, msg);
            }
            catch (Exception ex)
            {
                addError("Exception. CLogFile.vb - Sub addWarn", ex);
            }
        }
        public static void addWarn(string msg,string exMsg)
        {
            try
            {
                addEvent(Warn, msg, exMsg);
            }
            catch (Exception ex)
            {
                addError("Exception. CLogFile.vb - Sub addWarn", ex);
            }
        }
        public static void addWarn(string msg, Exception e)
        {
            try
            {
                addEvent(Warn, msg, e);
            }
            catch (Exception ex)
            {
                addError("Exception. CLogFile.vb - Sub addWarn", ex);
            }
        }
        //* Error
        public static void addError(string msg)
        {
            try
            {
                addEvent(Err, msg);
            }
            catch (Exception ex)
            {
                addError("Exception. CLogFile.vb - Sub addError", ex);
            }
        }
        public static void addError(Exception e)
        {
            try
            {
                // The message is empty, so the entry holds only the exception line.
                addEvent(Err, "", e);
            }
            catch (Exception ex)
            {
                addError("Exception. CLogFile.vb - Sub addError", ex);
            }
        }
        public static void addError(string msg,string exMsg)
        {
            try
            {
                addEvent(Err, msg, exMsg);
            }
            catch (Exception ex)
            {
                addError("Exception. CLogFile.vb - Sub addError", ex);
            }
        }
        public static void addError(string msg, Exception e)
        {
            try
            {
                addEvent(Err, msg, e);
            }
            catch (Exception ex)
            {
                addError("Exception. CLogFile.vb - Sub addError", ex);
            }
        }

        //* Registra el fallo del propio registro, salvo si este hilo ya está registrando uno
        static void addErrorSinRepetir(string msg, Exception e)
        {
            if (!registrandoError)
            {
                registrandoError = true;
                addError(msg, e);
                registrandoError = false;
            }
        }

        #endregion

        #region '* Gestión del tamaño de los ficheros

        //* Comprobamos el tamaño del fichero y si supera el tamaño estableciodo,
        //* hacer el cambio de los nombres.
        static void fileSizeCheck(bool force)
        {
            try
            {
                //* Abrimos el fichero
                try
                {
                    // OpenOrCreate means this call creates an empty file 0 on first use, so the
                    // size check works even before anything has been logged.
                    fStream = File.Open(dir + Path.DirectorySeparatorChar + fileName1, FileMode.OpenOrCreate);
                }
                catch (Exception e)
                {
                    // If file 0 cannot be opened, for example because another process holds it,
                    // rotation is skipped for this call and the entry is still attempted.
                    fileExists = false;
                    return;
                }
                fileExists = true;
                //* Comprobamos el tamaño
                try
                {
                    // Rotation runs when the file has reached 2 MB or when the caller forces it.
                    // Example: a file of 2,097,000 bytes is 152 bytes short of the 2,097,152
                    // limit, so it rotates only if forced.
                    if (fStream.Length >= DOS_MEGAS | force)
                    {
                        // The handle must be closed before the renames, because File.Move cannot
                        // move a file that this stream still holds open.
                        fStream.Close();//* Cerramos el fichero
                        //* Comenzamos el giro de nombres
                        if (File.Exists(dir + Path.DirectorySeparatorChar + fileName2))
                        {
                            if (File.Exists(dir + Path.DirectorySeparatorChar + fileName3))
                            {
                                File.Delete(dir + Path.DirectorySeparatorChar + fileName3);
                            }
                            File.Move(dir + Path.DirectorySeparatorChar + fileName2, dir + Path.DirectorySeparatorChar + fileName3);//* Renombre del fichero
                        }
                        // After this move file 0 no longer exists. The next StreamWriter in append
                        // mode creates it empty.
                        File.Move(dir + Path.DirectorySeparatorChar + fileName1, dir + Path.DirectorySeparatorChar + fileName2);//* Renombre del fichero
                    }
                }
                catch (Exception e)
                {
                    // A failure during rotation is logged as an error entry, and the finally block
                    // still releases the stream.
                    addErrorSinRepetir("", e);
                }
                finally
                {
                    fStream.Close();
                }
            }
            catch (Exception ex)
            {
                addError("Exception. CLogFile.vb - Sub fileSizeCheck", ex);
            }
        }

        #endregion

        #endregion

    }
}
