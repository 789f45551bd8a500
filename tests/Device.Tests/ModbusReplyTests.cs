/*
 * Checks that ModbusComms reports a failed read by returning false and keeping the cause in
 * LastModbusException, both for an exception reply from the instrument and for no reply at all
 * from an address nobody answers.
 */
using Renriren.Device;
using Xunit;

namespace Device.Tests
{
    public class ModbusReplyTests
    {
        private const string Port = "/dev/ttyUSB90";

        [Fact]
        public void AnExceptionReplyOrSilenceFailsTheReadAndIsKeptAsTheLastException()
        {
            using (new StandIn(Port, "seed.txt"))
            {
                var comms = new ModbusComms(9600, Port, 1);
                Assert.True(comms.ReadRegisters(1, 8));
                // Eight registers are 16 bytes, read here as the identifier text.
                Assert.Equal("SprintV2", AppGlobals.StringFromBytes(comms.ResultBytes, 0, 16));

                // More registers than one read may ask for: the instrument answers exception 3.
                Assert.False(comms.ReadRegisters(1, 126));
                Assert.Equal(ModbusComms.ModbusExceptionCode.ILLEGAL_VALUE, comms.LastModbusException.SlaveExceptionCode);

                // No slave answers at another address.
                comms.ChangeModbusAddress(2);
                // Only address 1 answers, so this read gets no reply.
                Assert.False(comms.ReadRegisters(1, 1));
                Assert.Equal(ModbusComms.ModbusExceptionCode.NO_RESPONSE, comms.LastModbusException.SlaveExceptionCode);
                comms.ClosePort();
            }
        }
    }
}
