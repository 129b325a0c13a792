<?php
// Stand-in for the notification server: listens on the [notification] address and port of
// www/conf.ini and sends each line that a client writes on to every other client, logging it
// under log_path.
$conf = parse_ini_file(dirname(__DIR__, 3) . '/conf.ini', true, INI_SCANNER_RAW);
$notification = $conf['notification'];
$log = rtrim(str_replace('\\', '/', trim($notification['log_path'], '"')), '/') . '/notification.log';
$server = stream_socket_server("tcp://{$notification['address']}:{$notification['port']}", $errno, $error);
if (!$server) {
    exit("$error\n");
}
$clients = [];
while (true) {
    $read = array_merge([$server], $clients);
    $none = null;
    stream_select($read, $none, $none, null);
    foreach ($read as $socket) {
        if ($socket === $server) {
            $clients[] = stream_socket_accept($server);
            continue;
        }
        $line = fgets($socket);
        if ($line === false) {
            fclose($socket);
            $clients = array_filter($clients, fn($client) => $client !== $socket);
            continue;
        }
        file_put_contents($log, date('c') . ' ' . $line, FILE_APPEND);
        foreach ($clients as $client) {
            if ($client !== $socket) {
                fwrite($client, $line);
            }
        }
    }
}
