/*
 * Gives the tests two helpers: MessageCatcher, which dismisses message boxes and records their
 * text, and Master, which rebuilds the static objects on Main in the order the window uses.
 * Master.Open must run before TwoPulleyInput, which fills the Input that Open creates. Parallel
 * test runs are turned off because every test replaces the same static state on Main and some
 * rewrite master files.
 */
using System;
using System.Collections.Generic;
using System.Reflection;
using System.Windows.Forms;
using ClassLibrary;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace GarneLor.Tests
{
    /// <summary>
    /// Closes every message box that a call shows and keeps its text, so error paths can run
    /// without a user.
    /// </summary>
    public sealed class MessageCatcher : IDisposable
    {
        /// <summary>
        /// A Windows Forms timer ticks through the thread's message loop, so it can still fire
        /// while a modal message box is pumping messages; it checks every 100 ms.
        /// </summary>
        private readonly Timer timer = new Timer { Interval = 100 };
        public readonly List<string> Texts = new List<string>();

        public MessageCatcher()
        {
            timer.Tick += (s, e) =>
            {
                // The forms are copied into a new list first because closing a form removes it
                // from OpenForms, which would change the collection during enumeration.
                foreach (Form f in new List<Form>(Application.OpenForms.Cast()))
                {
                    if (f.GetType().Name.Contains("MessageBox"))
                    {
                        // The text comes from the private msgbox_text field when the form's type
                        // has one, otherwise from the form's Text.
                        FieldInfo fi = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic | BindingFlags.Instance);
                        Texts.Add(fi != null ? (string)fi.GetValue(f) : f.Text);
                        f.Close();
                    }
                }
            };
            timer.Start();
        }

        /// <summary>
        /// Joined with newlines so that a single Assert.Contains can search every captured message.
        /// </summary>
        public string All => string.Join("\n", Texts);

        public void Dispose()
        {
            // Once the timer is stopped, any message box shown later is no longer closed
            // automatically.
            timer.Stop();
            timer.Dispose();
        }
    }

    internal static class FormsExt
    {
        /// <summary>
        /// Yields each entry typed as Form so the collection can be copied into a List&lt;Form&gt;.
        /// </summary>
        public static IEnumerable<Form> Cast(this FormCollection c)
        {
            foreach (Form f in c) yield return f;
        }
    }

    /// <summary>
    /// Loads the master data and creates the objects as the tool's window does when it opens.
    /// </summary>
    public static class Master
    {
        public static void Open(string area = "1")
        {
            // The area comes from the caller; language, length, force and power are fixed so every
            // test starts from the same settings.
            config.UIArea = area;
            config.UILanguage = "2";
            config.UILength = "1";
            config.UIForce = "1";
            config.Power = "1";
            Main.BeltList = new BeltClassList();
            // Each series is stored in its own Main field and then passed by ref as object to
            // AddList, eleven in all.
            object o;
            o = Main.SuperTrque = new SuperTrque(); Main.BeltList.AddList(ref o);
            o = Main.Classical = new Classical(); Main.BeltList.AddList(ref o);
            o = Main.MegaTorqueU = new MegaTorqueU(); Main.BeltList.AddList(ref o);
            o = Main.MegaTorqueG = new MegaTorqueG(); Main.BeltList.AddList(ref o);
            o = Main.MegaTorqueG2 = new MegaTorqueG2(); Main.BeltList.AddList(ref o);
            o = Main.GigaTorqueGX = new GigaTorqueGX(); Main.BeltList.AddList(ref o);
            o = Main.MegaTorqueG2P = new MegaTorqueG2P(); Main.BeltList.AddList(ref o);
            o = Main.MegaTorqueG3 = new MegaTorqueG3(); Main.BeltList.AddList(ref o);
            o = Main.MegaTorqueEX = new MegaTorqueEX(); Main.BeltList.AddList(ref o);
            o = Main.MegaTorqueEP = new MegaTorqueEP(); Main.BeltList.AddList(ref o);
            o = Main.SuperTorqueGPlus = new SuperTorqueGPlus(); Main.BeltList.AddList(ref o);
            Main.TGFact = new TGFact();
            Main.Calc = new Calc();
            // Input is created only after the list is filled and receives BeltList by reference.
            Main.Input = new Input(ref Main.BeltList);
            Main.Recommend = new Recommend();
            Main.Adjust = new Adjust();
            Main.Result = new Result();
            Main.ServiceFactor = new ServiceFactor();
            Main.PreparePrint = new PreparePrint();
            Main.FileIO = new FileIO();
        }

        /// <summary>A two-pulley drive: 20 teeth at 1450 rpm driving 40 teeth, 2 kW.</summary>
        public static Input TwoPulleyInput(int specId = 0, int profileId = 0)
        {
            // Works on the Input that Master.Open created and appends to its layouts, drives,
            // power and loads, so call it once after each Open.
            Input input = Main.Input;
            input.TypeID = 0;
            input.SpecID = specId;
            input.ProfileID = profileId;
            input.Rotation = 1;
            input.ExceptSF = 1.5;
            input.GxSF = 1.6;
            input.PowerUnit = 1;
            input.InputMode = 1;
            // Both pulleys lie on the x axis, 200 apart: pulley 1 has 20 teeth and pulley 2 has
            // 40.
            input.AddLayout(new Layout { No = 1, Xcoord = 0, Ycoord = 0, InOut = 0, Teeth = 20 });
            input.AddLayout(new Layout { No = 2, Xcoord = 200, Ycoord = 0, InOut = 0, Teeth = 40 });
            input.AddDrive(new Drive { Cond = 1, Rpm = 1450 });
            input.AddTransPower(2, 1);
            input.AddTransPower(0, 1);
            input.AddLoadList(new Load { No = 1, LoadChk = 1 });
            input.AddLoadList(new Load { No = 2, LoadChk = 1 });
            return input;
        }
    }
}
