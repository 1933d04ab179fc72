/*
 * Plays the file named by the first argument for about three seconds, printing position, length
 * and status each second. It then pauses, resumes, stops and closes the player, printing the
 * status after each step.
 */
using System;
using System.Threading;
using MediaControl;

// Opens the file given on the command line, plays it and prints what the player reports.
class Program
{
    static void Main(string[] args)
    {
        AudioPlayer player = new AudioPlayer();
        player.Open(args[0]);
        player.Play();
        for (int i = 0; i < 3; i++)
        {
            Thread.Sleep(1000);
            // Position and Duration are in seconds, which TimeCalculation formats as hh:mm:ss.
            Console.WriteLine(player.TimeCalculation(player.Position) + " / " + player.TimeCalculation(player.Duration()) + "  " + player.Status());
        }
        player.Pause = true;
        Console.WriteLine("pause: " + player.Status() + " at " + player.TimeCalculation(player.Position));
        player.Pause = false;
        Console.WriteLine("resume: " + player.Status());
        player.Stop();
        Console.WriteLine("stop: " + player.Status() + " at " + player.TimeCalculation(player.Position));
        player.Close();
        Console.WriteLine("close: '" + player.Status() + "'");
    }
}
