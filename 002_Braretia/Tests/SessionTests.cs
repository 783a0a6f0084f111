/*
 * Runs one class session end to end: the MCP module serves, one frmClient connects, and each test
 * sends MCP signals and waits on both windows. The client and the MCP's static state carry over
 * from test to test, and ByName runs the tests in name order. Later tests therefore depend on
 * earlier ones; for example, Job13 names the player Ada, whom Job16 expects. All but the offline
 * check run on Ui's single thread, where pumping delivers the network messages.
 */
extern alias mcp;
using System;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Xunit;
using MCP = mcp::Braretia.MCP;

namespace Braretia.Tests
{
    /// <summary>
    /// One class session, in the order of the test names: the real MCP module serves on port
    /// 34861 and one frmClient joins it, as when both programs run on one machine.
    /// </summary>
    public class SessionTests
    {
        /// <summary>
        /// Made by the first InSession call and shared by every later test.
        /// </summary>
        private static frmClient client;

        private static mcp::Braretia.frmServer Panel => mcp::Braretia.My.MyProject.Forms.frmServer;

        /// <summary>
        /// Single throws unless the MCP holds exactly one record, so use this only after one player
        /// is named.
        /// </summary>
        private static mcp::Braretia.ClientRecord Record => MCP.ClientRecords.Values.Single();

        /// <summary>Starts the MCP's server and the client once, as frmServer's Load and Shown do.</summary>
        private static void InSession(Action body)
        {
            Ui.Run(() =>
            {
                if (client == null)
                {
                    // A new empty temp folder becomes the current directory for anything written
                    // by relative path. The server starts before the client is shown, because Show
                    // raises Load, which connects.
                    Environment.CurrentDirectory = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName;
                    Panel.LoadSounds();
                    MCP.StartServer();
                    client = new frmClient();
                    client.Show();
                }
                body();
            });
        }

        private static void Name(string name)
        {
            MCP.SendShowNamingSignal();
            // The naming screen must be up before typing; btnOK_Click trims the name and sends
            // nothing if it is empty.
            Ui.WaitFor(() => client.pnlNaming.Visible);
            client.txtName.Text = name;
            client.btnOK.PerformClick();
        }

        [Fact]
        public void Job11_StartConnectsWithTheMachineNameAsHail()
        {
            // Sorts first ('Start' before 'Stays'), so this call builds the session.
            InSession(() => Ui.WaitFor(() => Panel.txtLog.Text.Contains("Received connection from " + Environment.MachineName + "\r\n")));
        }

        [Fact]
        public void Job11_StaysOfflineWhenTheHostIsThisMachine()
        {
            var config = Path.GetTempFileName();
            File.WriteAllText(config, "<configuration><appSettings><add key=\"MCP_Hostname\" value=\"" + Environment.MachineName + "\" /></appSettings></configuration>");
            // The new AppDomain gets its own config file, which names this machine as
            // MCP_Hostname. NetworkClient.Initialize there must then report itself inactive, and
            // the flag comes back across the domain through SetData and GetData.
            var domain = AppDomain.CreateDomain("offline", null, new AppDomainSetup { ApplicationBase = AppDomain.CurrentDomain.BaseDirectory, ConfigurationFile = config });
            domain.DoCallBack(() => AppDomain.CurrentDomain.SetData("active", NetworkClient.Initialize((msg, type) => { }).IsActive));
            Assert.Equal(false, domain.GetData("active"));
            AppDomain.Unload(domain);
        }

        [Fact]
        public void Job12_TitleScreenShowsTheLogo()
        {
            InSession(() =>
            {
                MCP.SendStartPlayingSignal();
                Ui.WaitFor(() => client.pnlGame.Visible);
                MCP.SendShowTitleSignal();
                Ui.WaitFor(() => client.pnlTitle.Visible);
                Assert.False(client.pnlGame.Visible);
                Assert.NotNull(client.picLogo.Image);
            });
        }

        [Fact]
        public void Job13_TypedNameJoinsTheMcpList()
        {
            InSession(() =>
            {
                Name("   ");
                // The pump gives a stray message time to reach the MCP before the list is checked
                // as empty.
                Ui.Pump(300);
                Assert.Empty(MCP.ClientRecords);
                Name(" Ada ");
                Ui.WaitFor(() => MCP.ClientRecords.Count == 1);
                Assert.Equal("Ada", Record.PlayerName);
                Assert.Equal(Environment.MachineName, Record.Hostname);
                Assert.Equal("1 / 1", Panel.lblClientCount.Text);
            });
        }

        [Fact]
        public void Job14_ReachingTheGoalRanksTheScore()
        {
            InSession(() =>
            {
                Panel.btnResetAll.Enabled = true; // as Start Countdown does: scores count in the round
                MCP.SendStartPlayingSignal();
                Ui.WaitFor(() => client.pnlGame.Visible);
                Assert.False(client.txtProgram.Visible);
                // Hits a wall, which gives the 'Walls hit: 1' expected below, before the large
                // maze's shortest way is keyed in.
                Maze.Press(client.mazePanel, Keys.Up);
                foreach (var d in Maze.WayToGoal(true))
                {
                    Maze.Press(client.mazePanel, Maze.Key[d]);
                }
                var stats = client.lblStats.Text;
                Ui.WaitFor(() => Panel.lvwLeaderboard.Items.Count == 1);
                var row = Panel.lvwLeaderboard.Items[0].SubItems;
                // Steps count both moves and turns; the leaderboard row must show the same count
                // in column 3 and the name in column 2.
                Assert.Equal("Steps: " + row[3].Text + Environment.NewLine + "Walls hit: 1", stats);
                Assert.Equal("Ada", row[2].Text);

                Maze.Press(client.mazePanel, Keys.Space);
                Assert.StartsWith("Steps: 0", client.lblStats.Text);
            });
        }

        [Fact]
        public void Job15_FreezeStopsTheKeys()
        {
            InSession(() =>
            {
                MCP.SendStartPlayingSignal();
                MCP.SendFreezeSignal();
                // Freeze must land after StartPlaying, since ShowMaze clears frozen; after that,
                // the keys change nothing.
                Ui.Pump(300);
                Maze.Press(client.mazePanel, Keys.Up);
                Maze.Press(client.mazePanel, Keys.Right);
                Assert.Equal("Steps: 0" + Environment.NewLine + "Walls hit: 0", client.lblStats.Text);
            });
        }

        [Fact]
        public void Job16_ProgramRunsLineByLineToTheGoal()
        {
            InSession(() =>
            {
                // StartCoding's ShowMaze also ends Job15's freeze, so Run is not ignored.
                MCP.SendStartCodingSignal();
                Ui.WaitFor(() => client.txtProgram.Visible);
                client.runTimer.Interval = 1;
                client.txtProgram.Text = "forward\n jump \nforward";
                client.btnRun.PerformClick();
                Ui.WaitFor(() => !client.runTimer.Enabled);
                // runTimer_Tick selects a line before running it, so the line that stopped the run
                // stays selected.
                Assert.Equal(" jump ", client.txtProgram.SelectedText);

                // btnRun_Click resets the maze, so this way, written from a RIGHT heading, runs
                // from the start.
                client.txtProgram.Text = Maze.Program(Maze.WayToGoal(false));
                client.btnRun.PerformClick();
                Ui.WaitFor(() => Record.CodingGoalReached);
                Assert.Equal("First Coder: Ada", Panel.lblFirstCoder.Text);
                Assert.EndsWith("(1 / 1)", Panel.lblCompletion.Text);
            });
        }

        [Fact]
        public void Job17_SwitchSwapsGameAndCoding()
        {
            InSession(() =>
            {
                MCP.SendUnlockSwitchSignal();
                Ui.WaitFor(() => client.btnSwitch.Visible);
                // The client is still coding from Job16, so the first click goes to playing and
                // the second goes back.
                client.btnSwitch.PerformClick();
                Assert.True(client.lblStats.Visible && !client.txtProgram.Visible);
                client.btnSwitch.PerformClick();
                Assert.True(client.txtProgram.Visible && !client.lblStats.Visible);
            });
        }

        [Fact]
        public void Job18_NewPlayerGoesBackToTheTitle()
        {
            InSession(() =>
            {
                // The asserts match the client's NewPlayer handling: the title screen, an empty
                // name and a hidden Switch.
                MCP.ResetServer();
                Ui.WaitFor(() => client.pnlTitle.Visible);
                Assert.Equal("", client.txtName.Text);
                Assert.False(client.btnSwitch.Visible);
            });
        }

        [Fact]
        public void Job19_ForcedRenameShowsTheMcpName()
        {
            InSession(() =>
            {
                Name("Bob");
                Ui.WaitFor(() => MCP.ClientRecords.Count == 1);
                Record.PlayerName = "Robert";
                MCP.SendForcedRenameSignal(Record);
                Ui.WaitFor(() => client.txtName.Text == "Robert");
            });
        }

        [Fact]
        public void Job20_ShutdownClosesTheClient()
        {
            InSession(() =>
            {
                MCP.SendShutdownSignal();
                // Last by name, so no later test needs the client.
                Ui.WaitFor(() => client.IsDisposed);
            });
        }
    }
}
