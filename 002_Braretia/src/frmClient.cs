using System;
using System.Windows.Forms;
using Braretia.Properties;
using Common;
using Lidgren.Network;

namespace Braretia
{
    /// <summary>
    /// The student's window. It shows one screen at a time, as the MCP's signals say: the title,
    /// the naming screen, or the maze for playing with the arrow keys or for coding.
    /// </summary>
    public partial class frmClient : Form
    {
        private NetworkClient network;
        private int steps;
        private int wallHits;
        // The playing maze's goal was reached; Space starts a new try.
        private bool tryFinished;
        // The Freeze signal stops all input until the next phase.
        private bool frozen;
        private bool coding;
        // The program line that the next tick of runTimer runs.
        private int programLine;

        public frmClient()
        {
            InitializeComponent();

            mazePanel.GoalReached += MazePanel_GoalReached;
            mazePanel.HitWall += () => { wallHits++; UpdateStats(); };
            mazePanel.BotMoved += CountStep;
            mazePanel.BotTurned += CountStep;
            mazePanel.KeyDown += MazePanel_KeyDown;
            picLogo.Image = Resources.braretia_logo;
        }

        private void frmClient_Load(object sender, EventArgs e)
        {
            // Lidgren posts each received message to this thread's context, so the handler runs
            // on the UI thread.
            network = NetworkClient.Initialize(HandleServerMessage);

            ShowScreen(pnlTitle);
            // Offline (the MCP host is this machine), so no signal will come: play at once.
            if (!network.IsActive)
            {
                StartPlaying();
            }
        }

        private void HandleServerMessage(NetIncomingMessage msg, ServerMessageType type)
        {
            switch (type)
            {
                case ServerMessageType.ShowTitle:
                    ShowScreen(pnlTitle);
                    break;
                case ServerMessageType.ShowNaming:
                    ShowScreen(pnlNaming);
                    txtName.Focus();
                    break;
                case ServerMessageType.StartPlaying:
                    StartPlaying();
                    break;
                case ServerMessageType.Freeze:
                    frozen = true;
                    runTimer.Stop();
                    break;
                case ServerMessageType.StartCoding:
                    StartCoding();
                    break;
                case ServerMessageType.UnlockSwitch:
                    btnSwitch.Visible = true;
                    break;
                case ServerMessageType.NewPlayer:
                    txtName.Clear();
                    btnSwitch.Visible = false;
                    runTimer.Stop();
                    frozen = false;
                    ResetCounts();
                    ShowScreen(pnlTitle);
                    break;
                case ServerMessageType.ForcedRename:
                    txtName.Text = msg.ReadString();
                    break;
                case ServerMessageType.Shutdown:
                    Close();
                    break;
            }
        }

        private void ShowScreen(Control screen)
        {
            pnlTitle.Visible = screen == pnlTitle;
            pnlNaming.Visible = screen == pnlNaming;
            pnlGame.Visible = screen == pnlGame;
        }

        private void StartPlaying()
        {
            runTimer.Stop();
            mazePanel.UseLargeMaze();
            ResetCounts();
            ShowMaze(false);
            mazePanel.Focus();
        }

        private void StartCoding()
        {
            mazePanel.UseSmallMaze();
            ShowMaze(true);
            txtProgram.Focus();
        }

        /// <summary>
        /// Shows the maze screen, with the program box and Run for coding, or the counts for
        /// playing, and ends a freeze.
        /// </summary>
        private void ShowMaze(bool forCoding)
        {
            coding = forCoding;
            frozen = false;
            lblStats.Visible = !forCoding;
            txtProgram.Visible = forCoding;
            btnRun.Visible = forCoding;
            ShowScreen(pnlGame);
            mazePanel.Invalidate();
        }

        private void ResetCounts()
        {
            steps = 0;
            wallHits = 0;
            tryFinished = false;
            UpdateStats();
        }

        private void CountStep()
        {
            steps++;
            UpdateStats();
        }

        private void UpdateStats()
        {
            lblStats.Text = "Steps: " + steps + Environment.NewLine + "Walls hit: " + wallHits;
        }

        private void MazePanel_KeyDown(object sender, KeyEventArgs e)
        {
            if (frozen || coding)
            {
                return;
            }

            switch (e.KeyCode)
            {
                case Keys.Up:
                    mazePanel.MoveUp();
                    break;
                case Keys.Down:
                    mazePanel.MoveDown();
                    break;
                case Keys.Left:
                    mazePanel.MoveLeft();
                    break;
                case Keys.Right:
                    mazePanel.MoveRight();
                    break;
                case Keys.Space:
                    if (tryFinished)
                    {
                        mazePanel.Reset();
                        ResetCounts();
                    }
                    break;
            }
        }

        private void MazePanel_GoalReached()
        {
            if (coding)
            {
                runTimer.Stop();
                network.SendCodingGoalReached();
            }
            else
            {
                tryFinished = true;
                network.SendBestScore(steps, wallHits);
            }
        }

        private void btnOK_Click(object sender, EventArgs e)
        {
            string name = txtName.Text.Trim();
            if (name.Length == 0)
            {
                return;
            }

            network.SendPlayerName(name);
        }

        private void btnRun_Click(object sender, EventArgs e)
        {
            if (frozen)
            {
                return;
            }

            mazePanel.Reset();
            programLine = 0;
            runTimer.Start();
        }

        /// <summary>
        /// Runs one line of the program and highlights it. A line that is no command, or the end
        /// of the text, stops the run.
        /// </summary>
        private void runTimer_Tick(object sender, EventArgs e)
        {
            txtProgram.SelectLine(programLine);
            if (programLine >= txtProgram.Lines.Length)
            {
                runTimer.Stop();
                return;
            }

            switch (txtProgram.Lines[programLine].Trim().ToLowerInvariant())
            {
                case "forward":
                    mazePanel.MoveForward();
                    break;
                case "left":
                    mazePanel.TurnLeft();
                    break;
                case "right":
                    mazePanel.TurnRight();
                    break;
                default:
                    runTimer.Stop();
                    return;
            }

            programLine++;
        }

        private void btnSwitch_Click(object sender, EventArgs e)
        {
            if (coding)
            {
                StartPlaying();
            }
            else
            {
                StartCoding();
            }
        }
    }
}
