// Stand-in of the registration office's (DIBt) energy-certificate SOAP service, run on its own:
// listens on 127.0.0.1 at the port of its settings (DibtService.exe.config) until the process ends.
using System;
using System.Configuration;
using System.Threading;

namespace DibtService
{
    static class Program
    {
        static void Main()
        {
            var einstellungen = ConfigurationManager.AppSettings;
            using (var server = new Server(int.Parse(einstellungen["Port"]), einstellungen["Konten"], einstellungen["Benutzer"]))
            {
                Console.WriteLine("DIBt-Stand-in: " + server.Adresse);
                Thread.Sleep(Timeout.Infinite);
            }
        }
    }
}
