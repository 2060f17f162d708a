/*
 * Runs a shared, frame-based animation loop for drawable objects. Each instance adds itself to a
 * static list when constructed. The first Draw on any instance captures the chart control and
 * starts one background thread, which ticks roughly every 40 ms. On each tick it advances every
 * registered animation by frame index, retires or restarts finished ones, and asks the control to
 * redraw. Subclasses hook in through BeforeAnimationStart, which must set FreamsCount, Update,
 * which turns a frame index into drawing state, and AfterAnimationEnd.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using System.Threading;
using RalreVel.TickerForm;

namespace RalreVel.TickerDrawing.TickerAnimation
{
    public class AnimatedObject : BaseObject
    {

        /// <summary>
        /// Shared by the engine thread and constructors; every access is under `lock (animations)`.
        /// </summary>
        private static List<AnimatedObject> animations = new List<AnimatedObject>();
        private static Thread invalidateThread;
        private static ChartWinControl designer = null;
        /// <summary>
        /// Global tick counter, incremented once per engine loop after a 40 ms sleep, so it
        /// advances about 25 times a second.
        /// </summary>
        private static long ElapsedFreams = 0;
        /// <summary>
        /// Engine loop condition; setting it false ends the thread after its current tick.
        /// </summary>
        public static bool EngineRunning = true;

        public int Duration { get; set; }
        public int FreamsCount { get; set; }
        public bool Loop { get; set; }

        /// <summary>
        /// Tick window of the current run, set by BeforeStartInit: from the starting tick to that
        /// tick plus FreamsCount.
        /// </summary>
        private long startAtFream;
        private long endAtFream;

        public override int ControlPointNum
        {
            get { return 1; }
        }

        public override int InitNum
        {
            get { return 1; }
        }

        private bool isFirst = true;

        private MethodInvoker invoker;

        public AnimatedObject()
        {
            ControlPoints = new ObjectPoint[ControlPointNum];
            invoker = new MethodInvoker(InvalidateOperation);
            lock (animations)
            {
                animations.Add(this);
            }

        }        

        public override bool InObject(int X, int Y)
        {
            return false;
        }

        /// <summary>
        /// Runs on the background thread. For each animation, the first tick calls the start hooks;
        /// later ticks pass Update the frame offset (ElapsedFreams - startAtFream). The tick after
        /// endAtFream either re-arms a looping animation or removes a one-shot animation.
        /// </summary>
        private static void StartEngin()
        {

            MethodInvoker reDraw = new MethodInvoker(StartRedraw);
            AnimatedObject anim = null;
            int i = 0;
            while (EngineRunning)
            {
                lock (animations)
                {
                    i = 0;
                    for (; i < animations.Count; i++)
                    {
                        anim = animations[i];
                        
                        if (anim.isFirst)
                        {
                            anim.BeforeAnimationStart();
                            // Order matters: BeforeStartInit reads the FreamsCount that
                            // BeforeAnimationStart has just set. On this same tick, Update then
                            // receives frame 0.
                            anim.BeforeStartInit();
                            anim.isFirst = false;
                        }

                        // Example: a start at tick 100 with 18 frames gives end 118. Update sees
                        // frames 0 to 18, and tick 119 ends or restarts the run without calling
                        // Update.
                        if (anim.endAtFream + 1 == ElapsedFreams)
                        {
                            if (anim.Loop)
                            {
                                anim.isFirst = true;
                            }
                            else
                            {
                                animations.Remove(anim);
                                anim.AfterAnimationEnd();
                                // Removing the current item shifts later ones down, so stepping i
                                // back keeps the next item from being skipped.
                                i--;
                            }

                        }
                        else
                        {
                            anim.Update(0, (int)(ElapsedFreams - anim.startAtFream));
                        }
                    }

                    // After the loop, i equals the list count, so a redraw is posted only while at
                    // least one animation remains.
                    if(i>0)
                        designer.BeginInvoke(reDraw);
                    
                }
                Thread.Sleep(40);
                ElapsedFreams++;
               
            }
        }

        private static void StartRedraw()
        {
            designer.NeedRedraw();
        }

        private void StartAnimation()
        {
            BeforeAnimationStart();

            // Here frame timing comes from Duration split evenly across FreamsCount, unlike the
            // engine, which uses its fixed 40 ms tick.
            int waitTime = Duration / FreamsCount;

            int freamStart = 0;
            for (int i = 0; i < FreamsCount; i++)
            {
                Invalidate();
                Update(freamStart, i + 1);
                freamStart = System.Environment.TickCount;
                Thread.Sleep(waitTime);
                freamStart = System.Environment.TickCount - freamStart;

                // Resetting i to -1 together with the loop's i++ restarts at frame 1 after
                // re-running the start hook.
                if (Loop && i + 1 == FreamsCount)
                {
                    BeforeAnimationStart();
                    i = -1;
                }
            }

            AfterAnimationEnd();
        }

        /// <summary>
        /// Repaints only the object's GetMaxRect area, with each coordinate truncated to an int.
        /// </summary>
        private void InvalidateOperation()
        {
            RectangleF rect = GetMaxRect();
            ((ChartWinControl)Manager.Canvas.DesignerControl).NeedRedraw(
                new Rectangle((int)rect.X, (int)rect.Y, (int)rect.Width, (int)rect.Height));
        }

        /// <summary>
        /// Blocks until the repaint request has run on the control's UI thread; BeginInvalidate
        /// queues the same work without waiting.
        /// </summary>
        public void Invalidate()
        {
            Manager.Canvas.DesignerControl.Invoke(invoker);
        }

        public void BeginInvalidate()
        {
            Manager.Canvas.DesignerControl.BeginInvoke(invoker);
        }

        private void BeforeStartInit()
        {
            startAtFream = ElapsedFreams;
            endAtFream = ElapsedFreams + FreamsCount;
        }

        protected virtual void Update(int deltaTime, int freamIndex)
        {
        }

        protected virtual void BeforeAnimationStart()
        {
        }

        protected virtual void AfterAnimationEnd()
        {
        }

        /// <summary>
        /// The first call on any instance stores the designer control and starts the single shared
        /// engine thread. Later calls skip this because designer is no longer null.
        /// </summary>
        public override void Draw(Graphics g)
        {
            base.Draw(g);
            if (designer == null)
            {
                designer = Manager.Canvas.DesignerControl as ChartWinControl;
                invalidateThread = new Thread(new ThreadStart(StartEngin));
                invalidateThread.Start();
            }
        }
    }
}
