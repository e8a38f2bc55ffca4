using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.ExceptionServices;
using Basler.TracerX;
using Basler.BESTCOMSPro.Utilities;
using Basler.BESTCOMSPro.Communications;
using Basler.BESTCOMSPro.Utilities.Worker;
using Basler.BESTCOMSPro.ccTool.App;

namespace Basler.BESTCOMSPro.ccTool.Jobs
{
    internal sealed class ReadPortsAsync : WorkerBase<TaskArguments, string, bool>
    {
        #region Fields

        private static Logger log = Logger.GetLogger("ccTool.Jobs.ReadPortsAsync");

        #endregion

        // Private Methods
        void UpdateProgress(string msg)
        {
            WorkerProgressSignal(msg);
        }

        /// <summary>
        /// Это конструктор 
        /// </summary>
        internal ReadPortsAsync(TaskArguments arguments)
            : base(arguments)
        {
        }

        /// <summary>
        /// Запуск выполнения задачи
        /// </summary>
        /// <param name="arguments">Аргументы задачи</param>
        /// <returns>Результат выполнения</returns>
        protected override bool DoWork(TaskArguments arguments)
        {
            bool result = false;
            bool is_connection_valid = true;

            // If empty, then nothing to do!
            if (arguments.AddressList.Count > 0)
            {
                List<ReadBuffer> readBuffers = null;

                //--- Создание набора буферов для чтения -----------------------------------

                // Создание отсортированнного списка уникальных адресов
                {
                    List<int> addressList = new List<int>();

                    foreach (AddressEntry entry in arguments.AddressList)
                    {
                        addressList.Add(entry.Address);
                    }

                    addressList.Sort();

                    // Process could have been interrupted
                    if (InterruptionRequested)
                    {
                        is_connection_valid = false;
                    }
                    else
                    {
                        // Чтение данных делается блоками не больше размера буфера приема. 
                        // Создаем буферы и группируем адреса по этим буферам.
                        readBuffers = new List<ReadBuffer>();

                        // The list is non-empty here, so the first sorted address is the lowest
                        // one and opens the first buffer.
                        int startAddress = addressList[0];
                        int endAddress = 0;

                        // Define first buffer
                        ReadBuffer readBuffer = new ReadBuffer();
                        readBuffer.startAddress = startAddress;
                        // A buffer always reads at least 4 bytes, so a lone 32-bit entry at its
                        // start address is fully covered.
                        readBuffer.readCount = 4;
                        readBuffers.Add(readBuffer);

                        endAddress = startAddress;
                        int currentAddress;
                        int size;

                        // Each position in the list is an address to read from.
                        // Группировка адресов в буферы
                        foreach (int addr in addressList)
                        {
                            currentAddress = addr;
                            // This is the span from the buffer start to the end of a 4-byte value
                            // at this address. For example, a start of 1000 and an address of 1040
                            // give 1000 through 1043, so the size is 44 bytes.
                            size = currentAddress - startAddress + 4;

                            // If entry is too far from current buffer.
                            // Условия для создания нового буфера
                            if ((currentAddress > (endAddress + 96))
                                || (size > 4800))
                            {
                                // Later sizes are measured from this address, so it must move
                                // together with the new buffer.
                                startAddress = currentAddress;

                                // Default is one entry, size is 4 bytes
                                size = 4;

                                // Create new read buffer
                                readBuffer = new ReadBuffer();
                                readBuffer.startAddress = currentAddress;
                                readBuffer.readCount = 4;

                                // Add to list of read buffers
                                readBuffers.Add(readBuffer);
                            }

                            // Add current address to current buffers.
                            readBuffer.addressList.Add(currentAddress);

                            // Adjust read size to cover everything from the starting address up to the current address.
                            readBuffer.readCount = size;

                            // saving the address. Since it’s an incremental grouping, the last address will be the end address.
                            endAddress = currentAddress;  // Adjust end
                        }

                        // По закончании формирования буферов я освобождаю список адресов.
                        addressList.Clear();
                    }
                }

                //--- Непосредственно чтение -----------------------------------
                if (InterruptionRequested == false && is_connection_valid == true)
                {
                    // Process all read blocks
                    foreach (ReadBuffer bufObj in readBuffers)
                    {
                        // An interruption between block reads stops further device traffic. The
                        // entries already updated keep their new values.
                        if (InterruptionRequested == true) break;

                        // Read from the device
                        DeviceReadData devData = arguments.GetDomain().ReadMemory(bufObj.startAddress, bufObj.readCount);

                        // A lost connection or an empty reply stops the remaining blocks and
                        // makes the result false below.
                        if (devData.Status != ConnectStatus.Connected || devData.Count <= 0)
                        {
                            is_connection_valid = false;
                            break;
                        }

                        // Unpack every entry
                        foreach (int address in bufObj.addressList)
                        {
                            if (InterruptionRequested == true) break;

                            // The offset is relative to the buffer start. For example, an address
                            // of 1040 in a buffer starting at 1000 is read at byte 40.
                            int offset = address - bufObj.startAddress;
                            int value = 0;

                            AddressEntry entry = arguments.GetEntry(address);

                            // Only 2- and 4-byte entries are decoded. Any other width passes a
                            // value of 0 to UpdateValue.
                            if(entry.ByteCount == 2)
                            {
                                 value = devData.ReadInt16(offset);
                            }else if(entry.ByteCount == 4)
                            {
                                value = devData.ReadInt32(offset);
                            }

                            entry.UpdateValue(value, arguments.GetDomain());
                        }
                    }
                }

                // If the process was interrupted, then the operation was not complete
                if (InterruptionRequested == false && is_connection_valid == true)
                    result = true;

                // Освобождаем выделенную память
                if (readBuffers != null)
                {
                    // The buffers are disposed whether or not the reads completed, including after
                    // an interruption or a failed read.
                    foreach (ReadBuffer r in readBuffers)
                    {
                        if (r != null)
                        {
                            r.Dispose();
                        }
                    }
                    readBuffers.Clear();
                }
            }
            else
            {
                // An empty address list counts as success without any device access.
                result = true;
            }

            return result;
        }

        /// <summary>
        /// Освобождает неуправляемые ресурсы.
        /// </summary>
        [HandleProcessCorruptedStateExceptions]
        protected sealed override void Dispose(bool disposing)
        {
            if (disposing)
            {
                try
                {
                    //--- Освобождение управляемых объектов - вызывается из метода dispose(disposing) -> Dispose() ------------
                }
                finally
                {
                    //--- Освобождение неуправляемых объектов - вызывается из метода dispose(disposing) и из деструктора ------------
                    base.Dispose(true);
                }
                return;
            }
            base.Dispose(false);
        } // end dispose

    } // end class
}
