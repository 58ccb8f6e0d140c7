/*
 * Plays a named sound through winmm's PlaySound on a new thread for each call, so that the
 * synchronous playback (flags 0) blocks that thread instead of the caller.
 */
using System;
using System.Runtime.InteropServices;
using System.Threading;

namespace Notebook
{
    static class Sound
    {
        private static Thread PlayThread = null;
        private static string sound;
        [DllImport("winmm.dll")]
        static extern bool PlaySound(String lpszName, IntPtr hModule, uint dwFlags);

        public static void Play(string Name)
        {
            // The thread method takes no argument, so the name is passed to it through this static
            // field.
            sound = Name;
            PlayThread = new Thread(PlayInThread);
            PlayThread.Start();
        }

        private static void PlayInThread()
        {
            PlaySound(sound, IntPtr.Zero, 0);
        }
    }
}
