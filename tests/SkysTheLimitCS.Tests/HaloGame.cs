using System;
using System.Diagnostics;
using System.IO;
using System.Threading;

namespace SkysTheLimitCS.Tests
{
    /// <summary>
    /// Runs the stand-in game (haloce, built beside the tests) and asks it what is at an address.
    /// The tools patch the first game they find, so while one is held no other test (of this part
    /// or of 010) runs a game: a lock on a file in the temp folder.
    /// </summary>
    sealed class HaloGame : IDisposable
    {
        readonly FileStream gameLock = new FileStream(Path.Combine(Path.GetTempPath(), "haloce-tests.lock"),
                                                      FileMode.OpenOrCreate, FileAccess.ReadWrite, FileShare.ReadWrite);
        readonly Process game;

        public HaloGame()
        {
            while (true)
            {
                try { gameLock.Lock(0, 1); break; }
                catch (IOException) { Thread.Sleep(100); }
            }
            game = Process.Start(new ProcessStartInfo(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "haloce"))
            { UseShellExecute = false, RedirectStandardInput = true, RedirectStandardOutput = true });
            game.StandardOutput.ReadLine();
        }

        /// <summary>"ADDR [LEN]" or "ADDR = XX ..", answered with the bytes there ("XX XX ..").</summary>
        public string At(string request)
        {
            game.StandardInput.WriteLine(request);
            string line = game.StandardOutput.ReadLine();
            return line.Substring(line.IndexOf(':') + 2);
        }

        public void Dispose()
        {
            game.Kill();
            game.WaitForExit();
            gameLock.Dispose();
        }
    }
}
