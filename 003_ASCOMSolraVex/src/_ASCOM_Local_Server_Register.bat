MiveViaDriver.exe /regserver
