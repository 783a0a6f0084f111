/*
 * Connects to the server host named in the app settings, unless this machine is that host, and
 * exchanges typed messages with it over Lidgren. One shared instance is created by the first
 * Initialize call; later calls return it and ignore their callback. Incoming data messages have
 * their leading type byte read, then go to that callback. Outgoing messages start with a
 * ClientMessageType byte. When this machine is the host, Client stays null, IsActive stays false
 * and every send method returns without sending.
 */
using Lidgren.Network;
using Common;
using System;
using System.Configuration;
using System.Net.NetworkInformation;
using System.Net.Sockets;
using System.Threading;

namespace Braretia
{
    class NetworkClient
    {
        // Collab note: Singleton pattern implemented here
        private static NetworkClient instance;
        private NetClient Client;
        /// <summary>
        /// Set to true only after Connect has been issued, so it stays false on the host machine.
        /// </summary>
        public readonly bool IsActive;

        // Collab note: Singleton pattern implemented here
        internal static NetworkClient Initialize(ServerMessageHandler callback)
        {
            // There is no lock, so concurrent first calls could each construct a client.
            if (instance == null)
            {
                instance = new NetworkClient(callback);
            }
            return instance;
        }

        private NetworkClient(ServerMessageHandler callback)
        {
            string mcp_host = ConfigurationManager.AppSettings["MCP_Hostname"];
            // Returning here leaves Client null, which is what disables the send methods.
            if (CurrentMachineIs(mcp_host)) return;

            NetPeerConfiguration config = new NetPeerConfiguration("IxretecDestinationCollegeBraretia");
            config.Port = 16843;
            Client = new NetClient(config);
            Client.RegisterReceivedCallback(new SendOrPostCallback((x) =>
            {
                // One message is read per notification; status and other non-data messages are
                // just recycled.
                NetIncomingMessage msg = Client.ReadMessage();
                if (msg.MessageType == NetIncomingMessageType.Data)
                {
                    // Only the type byte is consumed here; the handler reads the remaining
                    // payload.
                    ServerMessageType type = (ServerMessageType)msg.ReadByte();

                    callback(msg, type);
                }

                // The message is recycled right after the handler returns, so the handler must not
                // keep it.
                Client.Recycle(msg);
            }));

            Client.Start();
            // The machine name goes as the connect hail, so the server knows the client before any
            // ClientIdentity message arrives.
            Client.Connect(mcp_host, 34861, Client.CreateMessage(Environment.MachineName));

            IsActive = true;
        }

        private bool CurrentMachineIs(string mcp_host)
        {
            // The host matches either by machine name, ignoring case, or by an exact IPv4 address
            // string.
            if (mcp_host.ToLower() == Environment.MachineName.ToLower()) return true;

            foreach (NetworkInterface iface in NetworkInterface.GetAllNetworkInterfaces())
            {
                foreach (UnicastIPAddressInformation ip in iface.GetIPProperties().UnicastAddresses)
                {
                    if (ip.Address.AddressFamily == AddressFamily.InterNetwork && ip.Address.ToString() == mcp_host)
                    {
                        return true;
                    }
                }
            }

            return false;
        }

        internal void SendPlayerName(string playerName)
        {
            if (Client == null) return;

            NetOutgoingMessage outgoingMessage = CreateMessage(ClientMessageType.ClientIdentity);
            outgoingMessage.Write(playerName);
            outgoingMessage.Write(Environment.MachineName);

            Client.SendMessage(outgoingMessage, NetDeliveryMethod.ReliableUnordered);
        }

        internal void SendBestScore(int score, int wallsHit)
        {
            if (Client == null) return;

            // These bounds keep both values within Int16 range before the casts below;
            // out-of-range input, such as a score of 30001, is silently not sent.
            if (score > 30000 || score < 0) return;
            if (wallsHit > 600 || wallsHit < 0) return;

            NetOutgoingMessage outgoingMessage = CreateMessage(ClientMessageType.BestScore);
            outgoingMessage.Write((Int16)score);
            outgoingMessage.Write((Int16)wallsHit);

            Client.SendMessage(outgoingMessage, NetDeliveryMethod.ReliableUnordered);
        }

        internal void SendCodingGoalReached()
        {
            if (Client == null) return;

            NetOutgoingMessage outgoingMessage = CreateMessage(ClientMessageType.CodingGoalReached);
            Client.SendMessage(outgoingMessage, NetDeliveryMethod.ReliableUnordered);
        }

        private NetOutgoingMessage CreateMessage(ClientMessageType type)
        {
            NetOutgoingMessage outgoingMessage = Client.CreateMessage();
            outgoingMessage.Write((byte)type);

            return outgoingMessage;
        }

        internal delegate void ServerMessageHandler(NetIncomingMessage msg, ServerMessageType type);
    }
}
